/*
 * Converts TimeUnit values to and from XML text for Jakarta XML Binding by routing each direction
 * to printTimeUnit or parseTimeUnit in DatatypeConverter.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter8 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter8()
		{
		}

		public virtual string marshal(TimeUnit value)
		{
			return DatatypeConverter.printTimeUnit(value);
		}

		public virtual TimeUnit unmarshal(string value)
		{
			return DatatypeConverter.parseTimeUnit(value);
		}

		/// <summary>
		/// Object-typed overrides of XmlAdapter that declare java.lang.Exception like the base.
		/// Each casts its argument and forwards, so arguments of mismatched types raise
		/// InvalidCastException.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((TimeUnit)obj);

		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
