/*
 * Converts java.lang.Integer values to and from XML text for Jakarta XML Binding. It uses the same
 * printInteger and parseInteger helpers as Adapter5, so the two classes share one conversion path.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter6 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter6()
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
		/// Object-typed override reached through the XmlAdapter base: it casts and forwards, and
		/// throws InvalidCastException for any argument that is not a java.lang.Integer.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((java.lang.Integer)obj);

		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
