/*
 * Wraps the JsonGetter annotation as a .NET attribute for methods, with one string member under
 * the key "value". The string constructor sets it, and the explicit interface method reads it
 * back.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonGetter" })]
    [AttributeUsage(AttributeTargets.Method | AttributeTargets.Interface)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonGetter", Modifiers.Final)]
    public sealed class JsonGetterAttribute : ikvm.@internal.AnnotationAttributeBase, JsonGetter
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonGetterAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        // Public, so the attribute may also be applied with no name, leaving "value" unset by this
        // class.
        public JsonGetterAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonGetter>.Value)
        {
        }
        
        [HideFromJava]
        public JsonGetterAttribute(string value)
            : this()
        {
            base.setValue("value", value);
        }

        string com.fasterxml.jackson.annotation.JsonGetter.value()
        {
            // Casts the stored object to string. The key has to match the string constructor's
            // key.
            return (string)this.getValue("value");
        }
    }
}
