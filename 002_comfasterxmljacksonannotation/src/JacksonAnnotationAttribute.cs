/*
 * Adapts the JacksonAnnotation Java annotation into a .NET attribute for interfaces. It has no
 * members, so its only job is to bind the shared base to that annotation's class literal.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JacksonAnnotation" })]
    [AttributeUsage(AttributeTargets.Interface)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJacksonAnnotation", Modifiers.Final)]
    public sealed class JacksonAnnotationAttribute : ikvm.@internal.AnnotationAttributeBase, JacksonAnnotation
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JacksonAnnotationAttribute(object[] a)
            : this()
        {
            // This runs after this() has given the base its annotation class, so the definition's
            // values land on an annotation of a known type.
            base.setDefinition(a);
        }
        
        public JacksonAnnotationAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JacksonAnnotation>.Value)
        {
        }
    }
}
