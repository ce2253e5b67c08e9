/*
 * Converts java.time.LocalDateTime values to and from XML text for Jakarta XML Binding.
 * printDateTime and parseDateTime in DatatypeConverter fix the text format, and this class only
 * routes calls to them.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter2 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter2()
		{
		}

		public virtual string marshal(java.time.LocalDateTime value)
		{
			return DatatypeConverter.printDateTime(value);
		}

		public virtual java.time.LocalDateTime unmarshal(string value)
		{
			return DatatypeConverter.parseDateTime(value);
		}

		/// <summary>
		/// Object-typed override reached through the XmlAdapter base: it casts to LocalDateTime and
		/// forwards, so passing a LocalDate or any other type throws InvalidCastException rather
		/// than converting.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((java.time.LocalDateTime)obj);

		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
