/*
 * Maps the JsonFilter annotation to a .NET attribute holding a single filter id string under the
 * key "value". Both public constructors chain to the private parameterless one, so the base is
 * bound to the JsonFilter class literal before any value is set. The array form passes a raw
 * definition, the string form stores the id, and the explicit interface method casts it back.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    /// <summary>
    /// Attribute form of JsonFilter; the private parameterless constructor makes a filter id
    /// required.
    /// </summary>
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonFilter" })]
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Method | AttributeTargets.Field | AttributeTargets.Interface | AttributeTargets.Parameter | AttributeTargets.Delegate)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonFilter", Modifiers.Final)]
    public sealed class JsonFilterAttribute : ikvm.@internal.AnnotationAttributeBase, JsonFilter
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonFilterAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        // Private so that every filter attribute is given its id string.
        private JsonFilterAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonFilter>.Value)
        {
        }
        
        [HideFromJava]
        public JsonFilterAttribute(string value)
            : this()
        {
            base.setValue("value", value);
        }

        // Callable only through the JsonFilter interface, because the implementation is explicit;
        // a stored object that is not a string makes the cast throw.
        string com.fasterxml.jackson.annotation.JsonFilter.value()
        {
            return (string)this.getValue("value");
        }
    }
}
