/*
 * Wraps the JsonDeserializeAs annotation as a .NET attribute with three class-valued members:
 * value, content and keys. Java callers read each one through an explicit interface method
 * returning java.lang.Class. .NET callers set value through the constructor, and set content and
 * keys through properties. The Java methods are implemented explicitly because C# does not allow a
 * property and a method with the same name in one type, as content and keys would otherwise
 * require.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonDeserializeAs" })]
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Method | AttributeTargets.Field | AttributeTargets.Interface | AttributeTargets.Parameter | AttributeTargets.Delegate)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonDeserializeAs", Modifiers.Final)]
    public sealed class JsonDeserializeAsAttribute : ikvm.@internal.AnnotationAttributeBase, JsonDeserializeAs
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonDeserializeAsAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        public JsonDeserializeAsAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonDeserializeAs>.Value)
        {
        }
        
        // The only way to set "value" from .NET, since there is no value property.
        [HideFromJava]
        public JsonDeserializeAsAttribute(System.Type value)
            : this()
        {
            base.setValue("value", value);
        }

        java.lang.Class com.fasterxml.jackson.annotation.JsonDeserializeAs.value()
        {
            return (java.lang.Class)this.getValue("value");
        }

        java.lang.Class com.fasterxml.jackson.annotation.JsonDeserializeAs.content()
        {
            return (java.lang.Class)this.getValue("content");
        }

        [HideFromJava]
        public System.Type content
        {
            [HideFromJava]
            get
            {
                // Converts the Java class returned by the interface method into the matching
                // System.Type, so .NET code sees a normal Type.
                return ikvm.runtime.Util.getInstanceTypeFromClass(((JsonDeserializeAs)this).content());
            }
            [HideFromJava]
            set
            {
                setValue("content", value);
            }
        }

        java.lang.Class com.fasterxml.jackson.annotation.JsonDeserializeAs.keys()
        {
            return (java.lang.Class)this.getValue("keys");
        }

        [HideFromJava]
        public System.Type keys
        {
            [HideFromJava]
            get
            {
                // Same conversion as for content, applied to the "keys" member.
                return ikvm.runtime.Util.getInstanceTypeFromClass(((JsonDeserializeAs)this).keys());
            }
            [HideFromJava]
            set
            {
                setValue("keys", value);
            }
        }
    }
}
