/*
 * Carries the JsonSubTypes annotation as a .NET attribute with two members: an array of
 * JsonSubTypes.Type entries under "value" and a failOnRepeatedNames flag. Public constructors
 * first run the private parameterless one to bind the base to the JsonSubTypes class literal. They
 * then take the members from a raw definition array or from the subtype array. The flag has no
 * constructor parameter and is set through the hidden property, whose getter calls the interface
 * accessor, so .NET and Java readers see the same stored entry.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    /// <summary>
    /// Attribute form of JsonSubTypes; the parameterless constructor is private, so the subtype
    /// list must always be supplied.
    /// </summary>
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonSubTypes" })]
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Method | AttributeTargets.Field | AttributeTargets.Interface | AttributeTargets.Parameter | AttributeTargets.Delegate)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonSubTypes", Modifiers.Final)]
    public sealed class JsonSubTypesAttribute : ikvm.@internal.AnnotationAttributeBase, JsonSubTypes
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonSubTypesAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        // Private so that callers cannot build the attribute without supplying subtypes.
        private JsonSubTypesAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonSubTypes>.Value)
        {
        }
        
        [HideFromJava]
        public JsonSubTypesAttribute(com.fasterxml.jackson.annotation.JsonSubTypes.Type[] value)
            : this()
        {
            base.setValue("value", value);
        }

        com.fasterxml.jackson.annotation.JsonSubTypes.Type[] com.fasterxml.jackson.annotation.JsonSubTypes.value()
        {
            // The cast requires the stored object to be a JsonSubTypes.Type array; if nothing but
            // null is stored, null is returned.
            return (com.fasterxml.jackson.annotation.JsonSubTypes.Type[])this.getValue("value");
        }

        bool com.fasterxml.jackson.annotation.JsonSubTypes.failOnRepeatedNames()
        {
            // Read as a primitive bool through getBooleanValue.
            return this.getBooleanValue("failOnRepeatedNames");
        }

        [HideFromJava]
        public bool failOnRepeatedNames
        {
            [HideFromJava]
            get
            {
                return ((JsonSubTypes)this).failOnRepeatedNames();
            }
            [HideFromJava]
            set
            {
                setValue("failOnRepeatedNames", value);
            }
        }
    }
}
