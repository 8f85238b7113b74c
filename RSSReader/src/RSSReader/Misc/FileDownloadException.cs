/*
 * Another internal exception class that holds only what Exception already stores, so callers can
 * tell it apart from other exceptions by catching its type.
 */
using System;
using System.Runtime.Serialization;

namespace RSSReader.Misc
{
    [Serializable()]
    class FileDownloadException : Exception
    {
        /// <summary>
        /// With no message given, Message falls back to the default text that Exception supplies.
        /// </summary>
        public FileDownloadException() { }
        public FileDownloadException(string message)
            : base(message) { }
        public FileDownloadException(string message, System.Exception innerException)
            : base(message, innerException) { }
        public FileDownloadException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context) { }
    }
}
