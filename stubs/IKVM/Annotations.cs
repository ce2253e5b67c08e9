// Stand-in for the Java annotation interfaces that the attribute classes of 002 implement, with the
// accessors those files implement and the enum classes their members return.

namespace com.fasterxml.jackson.annotation
{
    public interface JacksonAnnotation { }

    public interface JsonApplyView { java.lang.Class value(); }

    public interface JsonBackReference { string value(); }

    public interface JsonClassDescription { string value(); }

    public interface JsonCreator
    {
        Mode mode();

        public abstract class Mode : java.lang.Enum
        {
            protected Mode(string name, int ordinal) : base(name, ordinal) { }
            /// <summary>
            /// The nested __Enum is empty in this stub, while IKVM's form of a Java enum lists
            /// every constant there, such as DEFAULT, DELEGATING, PROPERTIES and DISABLED for
            /// Jackson's JsonCreator.Mode.
            /// </summary>
            public enum __Enum { }
        }
    }

    public interface JsonDeserializeAs
    {
        java.lang.Class value();
        java.lang.Class content();
        java.lang.Class keys();
    }

    public interface JsonFilter { string value(); }

    public interface JsonFormat
    {
        string pattern();
        Shape shape();
        string locale();
        string timezone();
        OptBoolean lenient();
        int radix();
        Feature[] with();
        Feature[] without();

        public abstract class Shape : java.lang.Enum
        {
            protected Shape(string name, int ordinal) : base(name, ordinal) { }
            public enum __Enum { }
        }

        public abstract class Feature : java.lang.Enum
        {
            protected Feature(string name, int ordinal) : base(name, ordinal) { }
            public enum __Enum { }
        }
    }

    public interface JsonGetter { string value(); }

    public interface JsonIdentityInfo
    {
        string property();
        java.lang.Class generator();
        java.lang.Class resolver();
        java.lang.Class scope();
    }

    public interface JsonIdentityReference { bool alwaysAsId(); }

    public interface JsonIgnore { bool value(); }

    public interface JsonIgnoreType { bool value(); }

    public interface JsonPropertyOrder
    {
        string[] value();
        bool alphabetic();
    }

    public interface JsonRawValue { bool value(); }

    public interface JsonRootName
    {
        string value();
        string @namespace();
    }

    public interface JsonSubTypes
    {
        Type[] value();
        bool failOnRepeatedNames();

        /// <summary>
        /// In this stub Type has no members, while Jackson's JsonSubTypes.Type annotation declares
        /// value, name and names.
        /// </summary>
        public interface Type { }
    }

    public interface JsonTypeName { string value(); }

    public abstract class OptBoolean : java.lang.Enum
    {
        protected OptBoolean(string name, int ordinal) : base(name, ordinal) { }
        public enum __Enum { }
    }
}
