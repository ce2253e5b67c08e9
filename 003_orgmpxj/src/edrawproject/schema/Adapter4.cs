/*
 * Converts XML text to and from java.time.LocalTime values, holding no state of its own and
 * relying on DatatypeConverter.printTime and parseTime. The typed methods are the real entry
 * points. The object overrides exist so the XmlAdapter base class can call them, and
 * EditorBrowsableState.Never hides them from editor completion.
 */
using System;

namespace org.mpxj.edrawproject.schema
{
    /// <summary>
    /// In the recorded XmlAdapter signature, String is the XML-side type and LocalTime is the bound
    /// type.
    /// </summary>
    [global::IKVM.Attributes.SignatureAttribute("Ljakarta/xml/bind/annotation/adapters/XmlAdapter<Ljava/lang/String;Ljava/time/LocalTim" +
        "e;>;")]
    public class Adapter4 : global::jakarta.xml.bind.annotation.adapters.XmlAdapter
    {
        #pragma warning disable 109

        public virtual string marshal(global::java.time.LocalTime value)
        {
            return DatatypeConverter.printTime(value);
        }

        public virtual global::java.time.LocalTime unmarshal(string value)
        {
            return DatatypeConverter.parseTime(value);
        }

        public Adapter4()
        {
        }

        [global::IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" })]
        [global::IKVM.Attributes.ModifiersAttribute(global::IKVM.Attributes.Modifiers.Public | global::IKVM.Attributes.Modifiers.Synthetic | global::IKVM.Attributes.Modifiers.Bridge)]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public override object marshal(object obj)
        {
            return this.marshal((global::java.time.LocalTime)obj);
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        [global::IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" })]
        [global::IKVM.Attributes.ModifiersAttribute(global::IKVM.Attributes.Modifiers.Public | global::IKVM.Attributes.Modifiers.Synthetic | global::IKVM.Attributes.Modifiers.Bridge)]
        public override object unmarshal(object obj)
        {
            // A non-string object here raises InvalidCastException, while null passes the cast
            // without error and is handed to parseTime.
            return this.unmarshal((string)obj);
        }
    }
}
