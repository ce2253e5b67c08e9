/*
 * Exposes the JsonBackReference annotation as a .NET attribute whose only member, a string stored
 * under the key "value", is read back by the Java-facing interface method. Each constructor first
 * runs the parameterless one, which passes the JsonBackReference class literal to the base. The
 * array constructor then hands over a raw definition, while the string constructor sets the single
 * member.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    /// <summary>
    /// Attribute form of JsonBackReference on methods and fields; the string value names the
    /// reference.
    /// </summary>
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonBackReference" })]
    [AttributeUsage(AttributeTargets.Method | AttributeTargets.Field | AttributeTargets.Interface)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonBackReference", Modifiers.Final)]
    public sealed class JsonBackReferenceAttribute : ikvm.@internal.AnnotationAttributeBase, JsonBackReference
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonBackReferenceAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        public JsonBackReferenceAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonBackReference>.Value)
        {
        }
        
        [HideFromJava]
        public JsonBackReferenceAttribute(string value)
            : this()
        {
            // Stored under "value", which the interface method reads back.
            base.setValue("value", value);
        }

        // Implemented explicitly, so it is reachable only through the JsonBackReference interface;
        // the cast fails if "value" holds anything other than a string.
        string com.fasterxml.jackson.annotation.JsonBackReference.value()
        {
            return (string)this.getValue("value");
        }
    }
}
