/*
 * Converts java.time.DayOfWeek values to and from XML text for Jakarta XML Binding. printDay and
 * parseDay in DatatypeConverter decide the text form, and this class only routes calls to them.
 */
using System;
using org.mpxj.conceptdraw.schema;

namespace org.mpxj.conceptdraw.schema
{
	public class Adapter14 : jakarta.xml.bind.annotation.adapters.XmlAdapter
	{
		public Adapter14()
		{
		}

		public virtual string marshal(java.time.DayOfWeek value)
		{
			return DatatypeConverter.printDay(value);
		}

		public virtual java.time.DayOfWeek unmarshal(string value)
		{
			return DatatypeConverter.parseDay(value);
		}

		/// <summary>
		/// Base-class entry point for writing: it casts the object to DayOfWeek and calls the typed
		/// marshal, so any other runtime type throws InvalidCastException here.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object marshal(object obj)
			=> marshal((java.time.DayOfWeek)obj);

		/// <summary>
		/// The reading side casts the raw object to string in the same way before parsing.
		/// </summary>
		[IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" }), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), IKVM.Attributes.ModifiersAttribute(IKVM.Attributes.Modifiers.Public | IKVM.Attributes.Modifiers.Bridge | IKVM.Attributes.Modifiers.Synthetic)]
		public override object unmarshal(object obj)
			=> unmarshal((string)obj);
	}
}
