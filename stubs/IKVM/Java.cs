// Stand-in for the IKVM runtime: the java.lang and ikvm types that the converted classes of 001 and 002
// use. Not the IKVM library; only the members those files call.
using System;
using System.Runtime.Serialization;

namespace java.lang
{
    [Serializable]
    public class Throwable : System.Exception
    {
        public Throwable(string message) : base(message) { }
        protected Throwable(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    [Serializable]
    public class Exception : Throwable
    {
        public Exception(string message) : base(message) { }
        protected Exception(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>A Java class object: the .NET type it stands for.</summary>
    public sealed class Class
    {
        internal Class(Type type) { Type = type; }
        internal Type Type { get; }
        public override string ToString() => Type.FullName;
    }

    /// <summary>Base of the Java enums: a name and a position in declaration order.</summary>
    public abstract class Enum
    {
        private readonly string name;
        private readonly int position;

        protected Enum(string name, int ordinal)
        {
            this.name = name;
            position = ordinal;
        }

        public int ordinal() => position;
        public override string ToString() => name;
    }
}

namespace IKVM.Runtime
{
    /// <summary>The Java class object of a .NET type, as the compiler's class literals give it.</summary>
    public static class ClassLiteral<T>
    {
        public static java.lang.Class Value { get; } = new java.lang.Class(typeof(T));
    }
}

namespace ikvm.runtime
{
    public static class Util
    {
        public static Type getInstanceTypeFromClass(java.lang.Class c) => c?.Type;
    }
}

namespace ikvm.@internal
{
    using System.Collections.Generic;

    /// <summary>
    /// Base of the attribute forms of Java annotations: keeps the member values by name.
    /// setDefinition takes name/value pairs.
    /// </summary>
    public abstract class AnnotationAttributeBase : Attribute
    {
        private readonly Dictionary<string, object> values = new Dictionary<string, object>();

        protected AnnotationAttributeBase(java.lang.Class annotationType)
        {
            AnnotationType = annotationType;
        }

        public java.lang.Class AnnotationType { get; }

        protected void setDefinition(object[] definition)
        {
            for (int i = 0; i + 1 < definition.Length; i += 2)
                setValue((string)definition[i], definition[i + 1]);
        }

        protected object getValue(string name) => values.TryGetValue(name, out object value) ? value : null;

        protected int getIntValue(string name) => getValue(name) is int i ? i : 0;

        protected bool getBooleanValue(string name) => getValue(name) is bool b && b;

        protected void setValue(string name, object value)
        {
            // A .NET type is kept as its Java class, which is what the Java accessors read.
            values[name] = value is Type t ? new java.lang.Class(t) : value;
        }
    }
}
