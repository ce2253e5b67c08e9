/*
 * Converts ResourceType values to and from XML text for Jakarta XML Binding by handing each
 * direction to a DatatypeConverter helper; the class keeps no fields.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter12 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter12()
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
		/// The binding runtime calls these object-typed overrides. Each one casts its argument and
		/// forwards it to the typed method, so an argument of the wrong type throws
		/// InvalidCastException before any helper runs.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((ResourceType)obj);

		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
