/*
 * Wraps the JsonRawValue annotation as a .NET attribute for methods and fields, with a single
 * boolean member under the key "value". Constructors chain through the parameterless one, which
 * supplies the JsonRawValue class literal to the base. Afterwards either a raw definition array or
 * a bool argument fills in the member, and the explicit interface method reads it back as a
 * primitive.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    /// <summary>
    /// Attribute form of JsonRawValue on methods and fields, carrying one bool value.
    /// </summary>
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonRawValue" })]
    [AttributeUsage(AttributeTargets.Method | AttributeTargets.Field | AttributeTargets.Interface)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonRawValue", Modifiers.Final)]
    public sealed class JsonRawValueAttribute : ikvm.@internal.AnnotationAttributeBase, JsonRawValue
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonRawValueAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        public JsonRawValueAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonRawValue>.Value)
        {
        }
        
        // Marked HideFromJava, so Java code reaches the flag only through the interface accessor.
        [HideFromJava]
        public JsonRawValueAttribute(bool value)
            : this()
        {
            base.setValue("value", value);
        }

        bool com.fasterxml.jackson.annotation.JsonRawValue.value()
        {
            // Returned as a primitive bool from the stored value.
            return this.getBooleanValue("value");
        }
    }
}
