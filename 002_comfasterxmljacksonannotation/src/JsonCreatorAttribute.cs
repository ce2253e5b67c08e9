/*
 * Wraps the JsonCreator annotation as a .NET attribute for constructors and methods. Its one
 * member, mode, is exposed twice: as the Java interface method returning the Java enum, and as a
 * hidden-from-Java property using the .NET __Enum type for attribute syntax.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonCreator" })]
    [AttributeUsage(AttributeTargets.Constructor | AttributeTargets.Method | AttributeTargets.Interface)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonCreator", Modifiers.Final)]
    public sealed class JsonCreatorAttribute : ikvm.@internal.AnnotationAttributeBase, JsonCreator
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonCreatorAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        public JsonCreatorAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonCreator>.Value)
        {
        }

        JsonCreator.Mode com.fasterxml.jackson.annotation.JsonCreator.mode()
        {
            return (JsonCreator.Mode)this.getValue("mode");
        }

        // The getter reaches the explicit mode() by casting this to the interface, because
        // explicitly implemented members cannot be called on the class itself.
        [HideFromJava]
        public JsonCreator.Mode.__Enum mode
        {
            [HideFromJava]
            get
            {
                // Converts by position: a Java constant with ordinal 1 becomes the __Enum value 1.
                // The two enums must therefore declare their constants in the same order. A null
                // mode throws here before ordinal() is read.
                return (JsonCreator.Mode.__Enum)((JsonCreator)this).mode().ordinal();
            }
            [HideFromJava]
            set
            {
                setValue("mode", value);
            }
        }
    }
}
