// Stand-in for the IKVM runtime: the metadata attributes that IKVM-converted classes carry (001, 002).
// They only record what they are given.
using System;

namespace IKVM.Attributes
{
    [Flags]
    public enum Modifiers
    {
        /// <summary>
        /// Final is the only flag in this stub, while IKVM's Modifiers also defines Public,
        /// Private, Static, Abstract and the other Java access flags.
        /// </summary>
        Final = 0x0010,
    }

    [AttributeUsage(AttributeTargets.All)]
    public sealed class HideFromJavaAttribute : Attribute { }

    [AttributeUsage(AttributeTargets.All)]
    public sealed class LineNumberTableAttribute : Attribute
    {
        public LineNumberTableAttribute(byte[] table) { Table = table; }
        public byte[] Table { get; }
    }

    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Interface)]
    public sealed class ImplementsAttribute : Attribute
    {
        public ImplementsAttribute(string[] interfaces) { Interfaces = interfaces; }
        public string[] Interfaces { get; }
    }

    [AttributeUsage(AttributeTargets.All)]
    public sealed class ModifiersAttribute : Attribute
    {
        public ModifiersAttribute(Modifiers modifiers) { Modifiers = modifiers; }
        public Modifiers Modifiers { get; }
    }

    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Interface | AttributeTargets.Enum | AttributeTargets.Delegate)]
    public sealed class InnerClassAttribute : Attribute
    {
        public InnerClassAttribute(string innerClassName, Modifiers modifiers)
        {
            InnerClassName = innerClassName;
            Modifiers = modifiers;
        }
        public string InnerClassName { get; }
        public Modifiers Modifiers { get; }
    }
}
