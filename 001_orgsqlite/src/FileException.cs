/*
 * A checked exception, derived from java.lang.Exception, that carries only a message string.
 */
using System;
using System.Runtime.Serialization;
using IKVM.Attributes;

namespace org.sqlite
{
    [Serializable]
    public class FileException : java.lang.Exception
    {
        [LineNumberTable(new byte[] { 159, 141, 98, 106 })]
        public FileException(string message) : base(message)
        {
        }

        /// <summary>
        /// Rebuilds the exception during .NET deserialization; HideFromJava keeps this constructor
        /// out of Java's view.
        /// </summary>
        [HideFromJava]
        protected FileException(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }
    }
}
