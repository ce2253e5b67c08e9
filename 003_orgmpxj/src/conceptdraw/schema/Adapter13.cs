/*
 * Converts ResourceType values to and from XML text for Jakarta XML Binding. It uses the same pair
 * of DatatypeConverter helpers as Adapter12, so both classes go through identical conversion code.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter13 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter13()
		{
		}

		public virtual string marshal(ResourceType value)
		{
			return DatatypeConverter.printResourceType(value);
		}

		public virtual ResourceType unmarshal(string value)
		{
			return DatatypeConverter.parseResourceType(value);
		}

		/// <summary>
		/// Object-typed override reached through the XmlAdapter base: it casts to ResourceType and
		/// forwards, so a value of any other type fails with InvalidCastException.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((ResourceType)obj);

		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
