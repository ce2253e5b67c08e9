/*
 * Wraps the JsonApplyView annotation as a .NET attribute with a single class-valued member. The
 * Type constructor writes that member under the key "value", and the explicit Java method reads it
 * back under the same key.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonApplyView" })]
    [AttributeUsage(AttributeTargets.Constructor | AttributeTargets.Method | AttributeTargets.Field | AttributeTargets.Interface)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonApplyView", Modifiers.Final)]
    public sealed class JsonApplyViewAttribute : ikvm.@internal.AnnotationAttributeBase, JsonApplyView
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonApplyViewAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        // Private, so .NET code that applies this attribute must use the Type constructor and
        // always supplies a value.
        private JsonApplyViewAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonApplyView>.Value)
        {
        }
        
        [HideFromJava]
        public JsonApplyViewAttribute(System.Type value)
            : this()
        {
            base.setValue("value", value);
        }

        // Implemented explicitly, so value() is reachable only through the JsonApplyView
        // interface. Its key must match the one the constructor writes.
        java.lang.Class com.fasterxml.jackson.annotation.JsonApplyView.value()
        {
            return (java.lang.Class)this.getValue("value");
        }
    }
}
