/*
 * Wraps the JsonClassDescription annotation as a .NET attribute for types, with one string member
 * stored under the key "value". The string constructor sets that member, and the explicit
 * interface method reads it.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonClassDescription" })]
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Interface | AttributeTargets.Delegate)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonClassDescription", Modifiers.Final)]
    public sealed class JsonClassDescriptionAttribute : ikvm.@internal.AnnotationAttributeBase, JsonClassDescription
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonClassDescriptionAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        // Public, unlike the private parameterless constructor in JsonApplyView, so the attribute
        // can be applied without giving a description.
        public JsonClassDescriptionAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonClassDescription>.Value)
        {
        }
        
        [HideFromJava]
        public JsonClassDescriptionAttribute(string value)
            : this()
        {
            base.setValue("value", value);
        }

        string com.fasterxml.jackson.annotation.JsonClassDescription.value()
        {
            // Casts the stored object to string. The key has to match the one the string
            // constructor uses.
            return (string)this.getValue("value");
        }
    }
}
