/*
 * Wraps the JsonIdentityReference annotation as a .NET attribute with one boolean member,
 * alwaysAsId. Java code reads it through the explicit interface method, and .NET code sets it as a
 * named property.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonIdentityReference" })]
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Method | AttributeTargets.Field | AttributeTargets.Interface | AttributeTargets.Parameter | AttributeTargets.Delegate)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonIdentityReference", Modifiers.Final)]
    public sealed class JsonIdentityReferenceAttribute : ikvm.@internal.AnnotationAttributeBase, JsonIdentityReference
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonIdentityReferenceAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        public JsonIdentityReferenceAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonIdentityReference>.Value)
        {
        }

        // Uses the base's boolean accessor, so no cast from object is needed for this primitive
        // member.
        bool com.fasterxml.jackson.annotation.JsonIdentityReference.alwaysAsId()
        {
            return this.getBooleanValue("alwaysAsId");
        }

        [HideFromJava]
        public bool alwaysAsId
        {
            [HideFromJava]
            get
            {
                // The cast to the interface is required because alwaysAsId() is an explicit
                // implementation. It also keeps the method from clashing with this property's
                // name.
                return ((JsonIdentityReference)this).alwaysAsId();
            }
            [HideFromJava]
            set
            {
                setValue("alwaysAsId", value);
            }
        }
    }
}
