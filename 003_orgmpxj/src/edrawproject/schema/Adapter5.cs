/*
 * Binds XML text to java.lang.Integer objects, delegating each direction to the printInteger and
 * parseInteger helpers of DatatypeConverter in this namespace. Because the adapter keeps no
 * fields, one instance can serve every conversion. The untyped overrides only cast their argument
 * and call the typed methods.
 */
using System;

namespace org.mpxj.edrawproject.schema
{
    [global::IKVM.Attributes.SignatureAttribute("Ljakarta/xml/bind/annotation/adapters/XmlAdapter<Ljava/lang/String;Ljava/lang/Integer" +
        ";>;")]
    public class Adapter5 : global::jakarta.xml.bind.annotation.adapters.XmlAdapter
    {
        #pragma warning disable 109

        public virtual string marshal(global::java.lang.Integer value)
        {
            return DatatypeConverter.printInteger(value);
        }

        public virtual global::java.lang.Integer unmarshal(string value)
        {
            // Parsing is left entirely to parseInteger, and this method adds no checks of its own
            // for empty or out-of-range text.
            return DatatypeConverter.parseInteger(value);
        }

        public Adapter5()
        {
        }

        [global::IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" })]
        [global::IKVM.Attributes.ModifiersAttribute(global::IKVM.Attributes.Modifiers.Public | global::IKVM.Attributes.Modifiers.Synthetic | global::IKVM.Attributes.Modifiers.Bridge)]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public override object marshal(object obj)
        {
            // Anything other than null or a java.lang.Integer makes this cast throw
            // InvalidCastException.
            return this.marshal((global::java.lang.Integer)obj);
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        [global::IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" })]
        [global::IKVM.Attributes.ModifiersAttribute(global::IKVM.Attributes.Modifiers.Public | global::IKVM.Attributes.Modifiers.Synthetic | global::IKVM.Attributes.Modifiers.Bridge)]
        public override object unmarshal(object obj)
        {
            return this.unmarshal((string)obj);
        }
    }
}
