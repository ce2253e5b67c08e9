/*
 * Converts XML text to and from java.lang.Boolean values during XML data binding, handing the
 * formatting and parsing to this namespace's DatatypeConverter. The typed marshal and unmarshal do
 * the work, and the object overrides let the XmlAdapter base reach them through its untyped
 * signature.
 */
using System;

namespace org.mpxj.edrawproject.schema
{
    /// <summary>
    /// The recorded generic signature makes String the XML-side value type and Boolean the bound
    /// type, matching the typed methods below.
    /// </summary>
    [global::IKVM.Attributes.SignatureAttribute("Ljakarta/xml/bind/annotation/adapters/XmlAdapter<Ljava/lang/String;Ljava/lang/Boolean;" +
        ">;")]
    public class Adapter1 : global::jakarta.xml.bind.annotation.adapters.XmlAdapter
    {
        #pragma warning disable 109

        public virtual string marshal(global::java.lang.Boolean value)
        {
            return DatatypeConverter.printBoolean(value);
        }

        public virtual global::java.lang.Boolean unmarshal(string value)
        {
            return DatatypeConverter.parseBoolean(value);
        }

        public Adapter1()
        {
        }

        [global::IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" })]
        [global::IKVM.Attributes.ModifiersAttribute(global::IKVM.Attributes.Modifiers.Public | global::IKVM.Attributes.Modifiers.Synthetic | global::IKVM.Attributes.Modifiers.Bridge)]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public override object marshal(object obj)
        {
            // A null argument passes this cast unchanged, while an object of any other type throws
            // InvalidCastException before any conversion happens.
            return this.marshal((global::java.lang.Boolean)obj);
        }

        [System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
        [global::IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" })]
        [global::IKVM.Attributes.ModifiersAttribute(global::IKVM.Attributes.Modifiers.Public | global::IKVM.Attributes.Modifiers.Synthetic | global::IKVM.Attributes.Modifiers.Bridge)]
        public override object unmarshal(object obj)
        {
            return this.unmarshal((string)obj);
        }
    }
}
