/*
 * Converts CurrencySymbolPosition values to and from XML text for Jakarta XML Binding. Each
 * direction is one call into DatatypeConverter, and the class itself keeps no state between calls.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter15 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter15()
		{
		}

		public virtual string marshal(CurrencySymbolPosition value)
		{
			return DatatypeConverter.printCurrencySymbolPosition(value);
		}

		public virtual CurrencySymbolPosition unmarshal(string value)
		{
			return DatatypeConverter.parseCurrencySymbolPosition(value);
		}

		/// <summary>
		/// These two overrides satisfy the object-typed XmlAdapter contract and declare
		/// java.lang.Exception as the base does. They cast and delegate, so an argument of a
		/// mismatched type raises InvalidCastException.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((CurrencySymbolPosition)obj);

		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
