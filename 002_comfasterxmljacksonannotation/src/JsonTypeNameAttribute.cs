/*
 * Presents JsonTypeName as a .NET attribute for types, with a single string member stored under
 * "value". Every constructor first runs the public parameterless one, which binds the base to the
 * JsonTypeName class literal. The array constructor then applies a raw definition, the string
 * constructor records the type name, and the explicit interface method casts the stored object
 * back to a string.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    /// <summary>
    /// Attribute form of JsonTypeName for types, carrying one string value.
    /// </summary>
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonTypeName" })]
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Interface | AttributeTargets.Delegate)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonTypeName", Modifiers.Final)]
    public sealed class JsonTypeNameAttribute : ikvm.@internal.AnnotationAttributeBase, JsonTypeName
    {
        // Hidden from editors; chaining through this() binds the class literal before
        // setDefinition runs.
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonTypeNameAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        public JsonTypeNameAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonTypeName>.Value)
        {
        }
        
        [HideFromJava]
        public JsonTypeNameAttribute(string value)
            : this()
        {
            // Stored under "value", which the interface method reads back.
            base.setValue("value", value);
        }

        string com.fasterxml.jackson.annotation.JsonTypeName.value()
        {
            return (string)this.getValue("value");
        }
    }
}
