/*
 * Converts java.time.LocalTime values to and from XML text for Jakarta XML Binding by delegating
 * to printTime and parseTime in DatatypeConverter; the class keeps no fields.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter3 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter3()
		{
		}

		public virtual string marshal(java.time.LocalTime value)
		{
			return DatatypeConverter.printTime(value);
		}

		public virtual java.time.LocalTime unmarshal(string value)
		{
			return DatatypeConverter.parseTime(value);
		}

		/// <summary>
		/// Cast-and-forward override used by the binding runtime: a non-LocalTime argument throws
		/// InvalidCastException, and the typed method never sees it.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((java.time.LocalTime)obj);

		/// <summary>
		/// The reading side casts the raw object to string before parsing.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
