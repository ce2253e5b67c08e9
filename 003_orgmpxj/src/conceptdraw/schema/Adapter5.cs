/*
 * Converts java.lang.Integer values to and from XML text for Jakarta XML Binding through
 * printInteger and parseInteger in DatatypeConverter; the class holds no state.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter5 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter5()
		{
		}

		public virtual string marshal(java.lang.Integer value)
		{
			return DatatypeConverter.printInteger(value);
		}

		public virtual java.lang.Integer unmarshal(string value)
		{
			return DatatypeConverter.parseInteger(value);
		}

		/// <summary>
		/// Casts to java.lang.Integer, the boxed Java type, so a boxed .NET int or any other object
		/// fails with InvalidCastException instead of reaching printInteger.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((java.lang.Integer)obj);

		/// <summary>
		/// The reading side casts the raw object to string and parses it.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
