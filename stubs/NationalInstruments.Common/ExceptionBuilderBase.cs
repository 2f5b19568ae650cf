// Stand-in for the exception factory of the maker's common library, which can't be had here.
using System;
using System.ComponentModel;
using System.Globalization;

namespace NationalInstruments.Restricted
{
    /// <summary>
    /// Builds exceptions and returns them, so that callers write "throw X(...)". Every exception
    /// built here goes through Trace.
    /// </summary>
    public class ExceptionBuilderBase
    {
        protected ExceptionBuilderBase()
        {
        }

        /// <summary>
        /// Writes the exception to the trace listeners and returns it.
        /// </summary>
        public static Exception Trace(Exception exception)
        {
            System.Diagnostics.Trace.WriteLine(exception.GetType().FullName + ": " + exception.Message);
            return exception;
        }

        public static Exception ArgumentNull(string paramName)
        {
            return Trace(new ArgumentNullException(paramName));
        }

        public static Exception EmptyString(string paramName)
        {
            return Trace(new ArgumentException("The string is empty.", paramName));
        }

        public static Exception InvalidEnumArgument(string argumentName, int invalidValue, Type enumClass)
        {
            return Trace(new InvalidEnumArgumentException(argumentName, invalidValue, enumClass));
        }

        public static Exception NotSupported()
        {
            return Trace(new NotSupportedException());
        }

        public static Exception NotSupported(string message)
        {
            return Trace(new NotSupportedException(message));
        }

        public static Exception TypedCollectionDoesNotSupportType(Type expectedType, object value)
        {
            return Trace(new ArgumentException(String.Format(CultureInfo.InvariantCulture,
                "The collection holds only objects of type {0}, not of type {1}.", expectedType,
                value == null ? null : value.GetType()), "value"));
        }

        protected static Exception ArgumentOutOfRange(string message)
        {
            return Trace(new ArgumentOutOfRangeException(null, message));
        }

        protected static Exception InvalidArgument(string message)
        {
            return Trace(new ArgumentException(message));
        }

        protected static Exception InvalidOperation(string message)
        {
            return Trace(new InvalidOperationException(message));
        }

        protected static Exception IndexOutOfRange(string message)
        {
            return Trace(new IndexOutOfRangeException(message));
        }

        protected static Exception ObjectDisposed(string objectName)
        {
            return Trace(new ObjectDisposedException(objectName));
        }
    }
}
