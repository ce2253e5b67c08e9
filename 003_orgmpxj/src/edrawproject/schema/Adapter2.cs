/*
 * Maps XML text to java.lang.Double values and back for data binding, with DatatypeConverter in
 * this namespace doing the printing and parsing. The untyped overrides inherited from XmlAdapter
 * only cast their argument and forward it to the typed overloads, so the conversion logic lives in
 * one place.
 */
using System;

namespace org.mpxj.edrawproject.schema
{
    [global::IKVM.Attributes.SignatureAttribute("Ljakarta/xml/bind/annotation/adapters/XmlAdapter<Ljava/lang/String;Ljava/lang/Double;" +
        ">;")]
    public class Adapter2 : global::jakarta.xml.bind.annotation.adapters.XmlAdapter
    {
        #pragma warning disable 109

        public virtual string marshal(global::java.lang.Double value)
        {
            // Serialising goes through printDouble, so the text produced is whatever that
            // converter chooses for the boxed value.
            return DatatypeConverter.printDouble(value);
        }

        public virtual global::java.lang.Double unmarshal(string value)
        {
            return DatatypeConverter.parseDouble(value);
        }

        public Adapter2()
        {
        }

        [global::IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" })]
        [global::IKVM.Attributes.ModifiersAttribute(global::IKVM.Attributes.Modifiers.Public | global::IKVM.Attributes.Modifiers.Synthetic | global::IKVM.Attributes.Modifiers.Bridge)]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public override object marshal(object obj)
        {
            return this.marshal((global::java.lang.Double)obj);
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        [global::IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" })]
        [global::IKVM.Attributes.ModifiersAttribute(global::IKVM.Attributes.Modifiers.Public | global::IKVM.Attributes.Modifiers.Synthetic | global::IKVM.Attributes.Modifiers.Bridge)]
        public override object unmarshal(object obj)
        {
            // Casting to string throws InvalidCastException when a non-string object is supplied,
            // while null is forwarded as is.
            return this.unmarshal((string)obj);
        }
    }
}
