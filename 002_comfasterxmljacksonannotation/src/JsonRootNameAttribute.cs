/*
 * Exposes JsonRootName as a .NET attribute for types, with two string members, "value" and
 * "namespace", each stored in the base under its member name. The public constructors chain to the
 * private parameterless one, which binds the base to the JsonRootName class literal. They then
 * fill the members from a raw definition array or from the root name string. The namespace member
 * has no constructor parameter; it is set through the hidden property, whose getter goes through
 * the interface accessor, so both views read the same stored entry.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    /// <summary>
    /// Attribute form of JsonRootName; the private parameterless constructor makes the root name
    /// required.
    /// </summary>
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonRootName" })]
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Interface | AttributeTargets.Delegate)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonRootName", Modifiers.Final)]
    public sealed class JsonRootNameAttribute : ikvm.@internal.AnnotationAttributeBase, JsonRootName
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonRootNameAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        private JsonRootNameAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonRootName>.Value)
        {
        }
        
        [HideFromJava]
        public JsonRootNameAttribute(string value)
            : this()
        {
            base.setValue("value", value);
        }

        string com.fasterxml.jackson.annotation.JsonRootName.value()
        {
            return (string)this.getValue("value");
        }

        string com.fasterxml.jackson.annotation.JsonRootName.@namespace()
        {
            // The Java member is called "namespace", which is why the C# member name is escaped
            // with @.
            return (string)this.getValue("namespace");
        }

        [HideFromJava]
        public string @namespace
        {
            [HideFromJava]
            get
            {
                return ((JsonRootName)this).@namespace();
            }
            [HideFromJava]
            set
            {
                // Uses the unescaped key "namespace", which is the key the interface accessor
                // reads.
                setValue("namespace", value);
            }
        }
    }
}
