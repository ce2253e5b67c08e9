/*
 * Converts RelationType values to and from XML text for Jakarta XML Binding. The text mapping
 * lives in printRelationType and parseRelationType of DatatypeConverter, not in this class.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter9 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter9()
		{
		}

		public virtual string marshal(RelationType value)
		{
			return DatatypeConverter.printRelationType(value);
		}

		public virtual RelationType unmarshal(string value)
		{
			return DatatypeConverter.parseRelationType(value);
		}

		/// <summary>
		/// Called through the XmlAdapter base: it casts to RelationType and forwards to the typed
		/// marshal, so a value of another type throws InvalidCastException.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((RelationType)obj);

		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
