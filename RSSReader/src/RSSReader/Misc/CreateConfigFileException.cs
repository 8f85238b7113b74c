/*
 * A second memberless exception type with no access modifier, so it is internal to the assembly;
 * its constructors only forward to Exception.
 */
using System;
using System.Runtime.Serialization;

namespace RSSReader.Misc
{
    [Serializable()]
    class CreateConfigFileException : Exception
    {
        public CreateConfigFileException() { }
        public CreateConfigFileException(string message)
            : base(message) { }
        /// <summary>
        /// Keeps the caught exception as InnerException, so its details and stack trace survive the
        /// wrapping.
        /// </summary>
        public CreateConfigFileException(string message, System.Exception innerException)
            : base(message, innerException) { }
        public CreateConfigFileException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context) { }
    }
}
