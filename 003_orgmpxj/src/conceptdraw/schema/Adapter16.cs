/*
 * Converts a java.lang.Integer to and from XML text for Jakarta XML Binding. Unlike the plain
 * integer adapters, it routes through printHoursFromMinutes and parseMinutesFromHours rather than
 * printInteger and parseInteger.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter16 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter16()
		{
		}

		/// <summary>
		/// Any unit scaling or rounding belongs to the helper named here, so changing this call
		/// alters the text written for any field that uses this adapter.
		/// </summary>
		public virtual string marshal(java.lang.Integer value)
		{
			return DatatypeConverter.printHoursFromMinutes(value);
		}

		public virtual java.lang.Integer unmarshal(string value)
		{
			return DatatypeConverter.parseMinutesFromHours(value);
		}

		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((java.lang.Integer)obj);

		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
