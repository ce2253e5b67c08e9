/*
 * Converts Priority values to and from XML text for Jakarta XML Binding. printPriority and
 * parsePriority in DatatypeConverter hold the mapping, and this class adds no logic of its own.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter7 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter7()
		{
		}

		public virtual string marshal(Priority value)
		{
			return DatatypeConverter.printPriority(value);
		}

		public virtual Priority unmarshal(string value)
		{
			return DatatypeConverter.parsePriority(value);
		}

		/// <summary>
		/// Binding-runtime entry point: it casts the object to Priority and forwards, so any other
		/// type throws InvalidCastException before the helper is called.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((Priority)obj);

		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
