/*
 * Converts java.time.LocalDate values to and from XML text for Jakarta XML Binding; the date
 * format is whatever printDate and parseDate in DatatypeConverter implement.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter4 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter4()
		{
		}

		public virtual string marshal(java.time.LocalDate value)
		{
			return DatatypeConverter.printDate(value);
		}

		public virtual java.time.LocalDate unmarshal(string value)
		{
			return DatatypeConverter.parseDate(value);
		}

		/// <summary>
		/// The XmlAdapter base calls these object overloads. Each casts to the typed parameter and
		/// forwards, so an argument of the wrong type throws InvalidCastException before any
		/// conversion.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((java.time.LocalDate)obj);

		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
