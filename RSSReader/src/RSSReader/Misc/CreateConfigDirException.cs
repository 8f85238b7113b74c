/*
 * Declares an exception type with no members of its own; each constructor hands its arguments
 * unchanged to the matching Exception constructor.
 */
using System;
using System.Runtime.Serialization;

namespace RSSReader.Misc
{
    [Serializable()]
    class CreateConfigDirException : Exception
    {
        public CreateConfigDirException() { }
        public CreateConfigDirException(string message)
            : base(message) { }
        public CreateConfigDirException(string message, System.Exception innerException)
            : base(message, innerException) { }
        /// <summary>
        /// Restores the exception from serialized data, which is what lets the Serializable
        /// attribute work for this type.
        /// </summary>
        public CreateConfigDirException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context) { }
    }
}
