/*
 * Wraps the JsonIdentityInfo annotation as a .NET attribute with four members. The generator class
 * can only be given to the constructor. The property string and the resolver and scope classes are
 * settable through hidden-from-Java properties. Class-valued members are read as java.lang.Class
 * by the explicit Java methods, and the .NET getters convert them to System.Type.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonIdentityInfo" })]
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Method | AttributeTargets.Field | AttributeTargets.Interface | AttributeTargets.Parameter | AttributeTargets.Delegate)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonIdentityInfo", Modifiers.Final)]
    public sealed class JsonIdentityInfoAttribute : ikvm.@internal.AnnotationAttributeBase, JsonIdentityInfo
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonIdentityInfoAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        // Private, so every .NET use of the attribute must name a generator through the public
        // constructor.
        private JsonIdentityInfoAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonIdentityInfo>.Value)
        {
        }
        
        [HideFromJava]
        public JsonIdentityInfoAttribute(System.Type generator)
            : this()
        {
            // Writes under "generator", the key that generator() below reads. No .NET property
            // exists for this member.
            base.setValue("generator", generator);
        }

        string com.fasterxml.jackson.annotation.JsonIdentityInfo.property()
        {
            return (string)this.getValue("property");
        }

        [HideFromJava]
        public string property
        {
            [HideFromJava]
            get
            {
                // Goes through the interface cast because property() is implemented explicitly and
                // is not callable on the class directly.
                return ((JsonIdentityInfo)this).property();
            }
            [HideFromJava]
            set
            {
                setValue("property", value);
            }
        }

        java.lang.Class com.fasterxml.jackson.annotation.JsonIdentityInfo.generator()
        {
            return (java.lang.Class)this.getValue("generator");
        }

        java.lang.Class com.fasterxml.jackson.annotation.JsonIdentityInfo.resolver()
        {
            return (java.lang.Class)this.getValue("resolver");
        }

        [HideFromJava]
        public System.Type resolver
        {
            [HideFromJava]
            get
            {
                // Turns the Java class from resolver() into a System.Type for .NET callers.
                return ikvm.runtime.Util.getInstanceTypeFromClass(((JsonIdentityInfo)this).resolver());
            }
            [HideFromJava]
            set
            {
                setValue("resolver", value);
            }
        }

        java.lang.Class com.fasterxml.jackson.annotation.JsonIdentityInfo.scope()
        {
            return (java.lang.Class)this.getValue("scope");
        }

        [HideFromJava]
        public System.Type scope
        {
            [HideFromJava]
            get
            {
                // Same Class-to-Type conversion as resolver, applied to the "scope" member.
                return ikvm.runtime.Util.getInstanceTypeFromClass(((JsonIdentityInfo)this).scope());
            }
            [HideFromJava]
            set
            {
                setValue("scope", value);
            }
        }
    }
}
