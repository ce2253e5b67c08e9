/*
 * Wraps the JsonPropertyOrder annotation as a .NET attribute. It has two members: a string array
 * under "value", set only through the constructor, and a boolean "alphabetic", exposed to .NET as
 * a settable property. Java code reads both through explicit interface methods.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonPropertyOrder" })]
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Constructor | AttributeTargets.Method | AttributeTargets.Field | AttributeTargets.Interface | AttributeTargets.Delegate)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonPropertyOrder", Modifiers.Final)]
    public sealed class JsonPropertyOrderAttribute : ikvm.@internal.AnnotationAttributeBase, JsonPropertyOrder
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonPropertyOrderAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        // Public, so the attribute can be applied without a name list. In that case only
        // alphabetic, if set, comes from this class.
        public JsonPropertyOrderAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonPropertyOrder>.Value)
        {
        }
        
        [HideFromJava]
        public JsonPropertyOrderAttribute(string[] value)
            : this()
        {
            // Stores the array reference as given. The order of names in the array is the order
            // the annotation reports through value().
            base.setValue("value", value);
        }

        string[] com.fasterxml.jackson.annotation.JsonPropertyOrder.value()
        {
            // The cast expects a string array, the same type the constructor stores.
            return (string[])this.getValue("value");
        }

        bool com.fasterxml.jackson.annotation.JsonPropertyOrder.alphabetic()
        {
            return this.getBooleanValue("alphabetic");
        }

        [HideFromJava]
        public bool alphabetic
        {
            [HideFromJava]
            get
            {
                // The interface cast is needed because alphabetic() is explicit. Keeping it
                // explicit also lets the class declare a property with the same name.
                return ((JsonPropertyOrder)this).alphabetic();
            }
            [HideFromJava]
            set
            {
                setValue("alphabetic", value);
            }
        }
    }
}
