/*
 * Wraps the JsonIgnore annotation as a .NET attribute for constructors, methods and fields, with
 * one boolean member under the key "value". It can be applied with or without an explicit flag.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonIgnore" })]
    [AttributeUsage(AttributeTargets.Constructor | AttributeTargets.Method | AttributeTargets.Field | AttributeTargets.Interface)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonIgnore", Modifiers.Final)]
    public sealed class JsonIgnoreAttribute : ikvm.@internal.AnnotationAttributeBase, JsonIgnore
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonIgnoreAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        public JsonIgnoreAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonIgnore>.Value)
        {
        }
        
        [HideFromJava]
        public JsonIgnoreAttribute(bool value)
            : this()
        {
            // Stores the flag under "value", which value() reads through the base's boolean
            // accessor.
            base.setValue("value", value);
        }

        bool com.fasterxml.jackson.annotation.JsonIgnore.value()
        {
            // Reads the primitive directly instead of casting an object, matching the boolean type
            // stored by the constructor.
            return this.getBooleanValue("value");
        }
    }
}
