/*
 * Presents JsonIgnoreType as a .NET attribute for types, with one boolean member stored under
 * "value". Every constructor runs the parameterless one first, which binds the base to the
 * JsonIgnoreType class literal. The array constructor then applies a raw definition, and the bool
 * constructor records the flag that the interface method reads back through getBooleanValue.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    /// <summary>
    /// Attribute form of JsonIgnoreType for types; the bool argument explicitly sets whether the
    /// type is ignored.
    /// </summary>
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonIgnoreType" })]
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Interface | AttributeTargets.Delegate)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonIgnoreType", Modifiers.Final)]
    public sealed class JsonIgnoreTypeAttribute : ikvm.@internal.AnnotationAttributeBase, JsonIgnoreType
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonIgnoreTypeAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        // Public, so the attribute can be applied without an argument; in that case this class
        // sets nothing under "value".
        public JsonIgnoreTypeAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonIgnoreType>.Value)
        {
        }
        
        [HideFromJava]
        public JsonIgnoreTypeAttribute(bool value)
            : this()
        {
            base.setValue("value", value);
        }

        bool com.fasterxml.jackson.annotation.JsonIgnoreType.value()
        {
            // Returns the stored flag as a primitive bool.
            return this.getBooleanValue("value");
        }
    }
}
