/*
 * Binds XML text to java.time.LocalDateTime values, using the printTimestamp and parseTimestamp
 * helpers of this namespace's DatatypeConverter for the two directions. Callers working through
 * the XmlAdapter base use the object overrides, which cast and delegate to the typed methods. The
 * ThrowsAttribute on those overrides declares java.lang.Exception as the checked exception they
 * may raise.
 */
using System;

namespace org.mpxj.edrawproject.schema
{
    [global::IKVM.Attributes.SignatureAttribute("Ljakarta/xml/bind/annotation/adapters/XmlAdapter<Ljava/lang/String;Ljava/time/LocalDat" +
        "eTime;>;")]
    public class Adapter3 : global::jakarta.xml.bind.annotation.adapters.XmlAdapter
    {
        #pragma warning disable 109

        public virtual string marshal(global::java.time.LocalDateTime value)
        {
            return DatatypeConverter.printTimestamp(value);
        }

        public virtual global::java.time.LocalDateTime unmarshal(string value)
        {
            return DatatypeConverter.parseTimestamp(value);
        }

        /// <summary>
        /// The public parameterless constructor lets the adapter be instantiated without arguments.
        /// </summary>
        public Adapter3()
        {
        }

        [global::IKVM.Attributes.ThrowsAttribute(new string[] { "java.lang.Exception" })]
        [global::IKVM.Attributes.ModifiersAttribute(global::IKVM.Attributes.Modifiers.Public | global::IKVM.Attributes.Modifiers.Synthetic | global::IKVM.Attributes.Modifiers.Bridge)]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public override object marshal(object obj)
        {
            // Any argument that is neither null nor a LocalDateTime fails this cast with
            // InvalidCastException.
            return this.marshal((global::java.time.LocalDateTime)obj);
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
