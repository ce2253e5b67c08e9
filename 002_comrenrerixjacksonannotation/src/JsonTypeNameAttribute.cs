using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.renrerix.jackson.annotation
{
    /// <summary>
    /// Attribute form of JsonTypeName for types, carrying one string value.
    /// </summary>
    [Implements(new string[] { "com.renrerix.jackson.annotation.JsonTypeName" })]
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Interface | AttributeTargets.Delegate)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.renrerix.jackson.annotation.$ProxyJsonTypeName", Modifiers.Final)]
    public sealed class JsonTypeNameAttribute : ikvm.@internal.AnnotationAttributeBase, JsonTypeName
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonTypeNameAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        public JsonTypeNameAttribute()
            : base(ClassLiteral<com.renrerix.jackson.annotation.JsonTypeName>.Value)
        {
        }
        
        [HideFromJava]
        public JsonTypeNameAttribute(string value)
            : this()
        {
            // Stored under "value", which the interface method reads back.
            base.setValue("value", value);
        }

        string com.renrerix.jackson.annotation.JsonTypeName.value()
        {
            return (string)this.getValue("value");
        }
    }
}
