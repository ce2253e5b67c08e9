/*
 * Wraps the JsonFormat annotation as a .NET attribute. Each member is stored in the base under its
 * own string key. Every member has two faces: an explicit Java interface method that reads the
 * stored value, and a hidden-from-Java property for .NET attribute syntax. The property getter
 * calls that Java method through an interface cast. Enum-typed members are translated from Java
 * enum objects to .NET __Enum values by ordinal. Feature arrays go through ToFeatureEnums so that
 * whole arrays convert the same way.
 */
using System;
using System.ComponentModel;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable 1591

namespace com.fasterxml.jackson.annotation
{
    [Implements(new string[] { "com.fasterxml.jackson.annotation.JsonFormat" })]
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Method | AttributeTargets.Field | AttributeTargets.Interface | AttributeTargets.Parameter | AttributeTargets.Delegate)]
    [Modifiers(Modifiers.Final)]
    [InnerClass("com.fasterxml.jackson.annotation.$ProxyJsonFormat", Modifiers.Final)]
    public sealed class JsonFormatAttribute : ikvm.@internal.AnnotationAttributeBase, JsonFormat
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public JsonFormatAttribute(object[] a)
            : this()
        {
            base.setDefinition(a);
        }
        
        public JsonFormatAttribute()
            : base(ClassLiteral<com.fasterxml.jackson.annotation.JsonFormat>.Value)
        {
        }

        // The explicit implementation leaves the name pattern free for the .NET property below.
        // Otherwise C# would reject a method and a property sharing that name.
        string com.fasterxml.jackson.annotation.JsonFormat.pattern()
        {
            return (string)this.getValue("pattern");
        }

        [HideFromJava]
        public string pattern
        {
            [HideFromJava]
            get
            {
                return ((JsonFormat)this).pattern();
            }
            [HideFromJava]
            set
            {
                setValue("pattern", value);
            }
        }

        JsonFormat.Shape com.fasterxml.jackson.annotation.JsonFormat.shape()
        {
            return (JsonFormat.Shape)this.getValue("shape");
        }

        [HideFromJava]
        public JsonFormat.Shape.__Enum shape
        {
            [HideFromJava]
            get
            {
                // Maps by ordinal, so a Shape constant with ordinal 3 becomes __Enum value 3. The
                // two enums must declare their constants in the same order.
                return (JsonFormat.Shape.__Enum)((JsonFormat)this).shape().ordinal();
            }
            [HideFromJava]
            set
            {
                setValue("shape", value);
            }
        }

        string com.fasterxml.jackson.annotation.JsonFormat.locale()
        {
            return (string)this.getValue("locale");
        }

        [HideFromJava]
        public string locale
        {
            [HideFromJava]
            get
            {
                return ((JsonFormat)this).locale();
            }
            [HideFromJava]
            set
            {
                setValue("locale", value);
            }
        }

        string com.fasterxml.jackson.annotation.JsonFormat.timezone()
        {
            return (string)this.getValue("timezone");
        }

        [HideFromJava]
        public string timezone
        {
            [HideFromJava]
            get
            {
                return ((JsonFormat)this).timezone();
            }
            [HideFromJava]
            set
            {
                setValue("timezone", value);
            }
        }

        // OptBoolean is a separate Java enum type from JsonFormat's own nested enums, but it is
        // stored and read in the same way.
        OptBoolean com.fasterxml.jackson.annotation.JsonFormat.lenient()
        {
            return (OptBoolean)this.getValue("lenient");
        }

        [HideFromJava]
        public OptBoolean.__Enum lenient
        {
            [HideFromJava]
            get
            {
                // Same positional mapping as shape, so OptBoolean and OptBoolean.__Enum must keep
                // matching constant order.
                return (OptBoolean.__Enum)((JsonFormat)this).lenient().ordinal();
            }
            [HideFromJava]
            set
            {
                setValue("lenient", value);
            }
        }

        int com.fasterxml.jackson.annotation.JsonFormat.radix()
        {
            // Uses the base's int accessor rather than getValue plus a cast, because radix is a
            // primitive member.
            return this.getIntValue("radix");
        }

        [HideFromJava]
        public int radix
        {
            [HideFromJava]
            get
            {
                return ((JsonFormat)this).radix();
            }
            [HideFromJava]
            set
            {
                setValue("radix", value);
            }
        }

        JsonFormat.Feature[] com.fasterxml.jackson.annotation.JsonFormat.with()
        {
            return (JsonFormat.Feature[])this.getValue("with");
        }

        [HideFromJava]
        public JsonFormat.Feature.__Enum[] with
        {
            [HideFromJava]
            get
            {
                // Converts the whole array, so every Java Feature in "with" comes out as the
                // __Enum with the same ordinal.
                return ToFeatureEnums(((JsonFormat)this).with());
            }
            [HideFromJava]
            set
            {
                setValue("with", value);
            }
        }

        JsonFormat.Feature[] com.fasterxml.jackson.annotation.JsonFormat.without()
        {
            return (JsonFormat.Feature[])this.getValue("without");
        }

        [HideFromJava]
        public JsonFormat.Feature.__Enum[] without
        {
            [HideFromJava]
            get
            {
                // Shares the array conversion with "with", so both lists map constants
                // identically.
                return ToFeatureEnums(((JsonFormat)this).without());
            }
            [HideFromJava]
            set
            {
                setValue("without", value);
            }
        }

        // Builds a new array of the same length, so the caller never receives the Java array
        // itself. For example, features with ordinals 0 and 2 give __Enum values 0 and 2 in the
        // same order.
        private static JsonFormat.Feature.__Enum[] ToFeatureEnums(JsonFormat.Feature[] features)
        {
            // A missing array stays null rather than becoming an empty array. An empty input array
            // gives an empty result.
            if (features == null)
                return null;
            JsonFormat.Feature.__Enum[] result = new JsonFormat.Feature.__Enum[features.Length];
            for (int i = 0; i < features.Length; i++)
                result[i] = (JsonFormat.Feature.__Enum)features[i].ordinal();
            return result;
        }
    }
}
