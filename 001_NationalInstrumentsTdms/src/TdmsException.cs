/*
 * Defines a serializable exception that carries an integer error code alongside the usual message
 * and inner exception. The public constructors chain toward the three-argument one, which stores
 * the code. The parameterless constructor skips that chain and leaves the code at 0. Serialization
 * writes the code under a fixed key in GetObjectData, and the protected constructor reads it back
 * from the same key.
 */
namespace NationalInstruments.Tdms
{
    using System;
    using System.Runtime.Serialization;
    using System.Security.Permissions;
    using System.Diagnostics.CodeAnalysis;

    /// <include file='Doc/TdmsException.xml' path='TdmsException/Class[@name="TdmsException"]/docs/*'/>
    [Serializable]
    [SuppressMessage("Microsoft.Design", "CA1032:ImplementStandardExceptionConstructors")]
    public class TdmsException : SystemException, ISerializable
    {
        #region [Constructors]
        /// <include file='Doc/TdmsException.xml' path='TdmsException/Class[@name="TdmsException"]/members/member[@name="M:TdmsException"]/docs/*'/>
        public TdmsException()
            : base()
        {
        }

        /// <include file='Doc/TdmsException.xml' path='TdmsException/Class[@name="TdmsException"]/members/member[@name="M:TdmsException(System.String)"]/docs/*'/>
        public TdmsException(string message)
            : this(message, null)
        {
        }

        /// <include file='Doc/TdmsException.xml' path='TdmsException/Class[@name="TdmsException"]/members/member[@name="M:TdmsException(System.String,System.Exception)"]/docs/*'/>
        public TdmsException(string message, Exception inner)
            : this(message, inner, 0)
        {
        }
        /// <include file='Doc/TdmsException.xml' path='TdmsException/Class[@name="TdmsException"]/members/member[@name="M:TdmsException(System.String,System.Int32)"]/docs/*'/>
        public TdmsException(string message, int errorCode)
            : this(message, null, errorCode)
        {
        }

        /// <include file='Doc/TdmsException.xml' path='TdmsException/Class[@name="TdmsException"]/members/member[@name="M:TdmsException(System.String,System.Exception,System.Int32)"]/docs/*'/>
        public TdmsException(string message, Exception inner, int errorCode)
            : base(message, inner)
        {
            // The message-only and message-with-inner overloads arrive here with errorCode 0, so
            // ErrorCode reports 0 when no code was given.
            this._errorCode = errorCode;
        }

        /// <include file='Doc/TdmsException.xml' path='TdmsException/Class[@name="TdmsException"]/members/member[@name="M:TdmsException(System.Runtime.Serialization.SerializationInfo,System.Runtime.Serialization.StreamingContext)"]/docs/*'/>
        protected TdmsException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            if( info == null )
                throw new ArgumentNullException("info");

            // GetInt32 throws a SerializationException when the key is absent, so data written
            // without an ErrorCode entry cannot be read back by this constructor.
            this._errorCode = info.GetInt32(ErrorCodeKey);
        }
        #endregion

        #region [Class Methods]
        /// <include file='Doc/TdmsException.xml' path='TdmsException/Class[@name="TdmsException"]/members/member[@name="M:GetObjectData(System.Runtime.Serialization.SerializationInfo,System.Runtime.Serialization.StreamingContext)"]/docs/*'/>
        [SecurityPermissionAttribute(SecurityAction.Demand, SerializationFormatter=true)]
        [SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods", MessageId = "1")]
        public override void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Base fields such as the message are written first; the error code is then added
            // under ErrorCodeKey.
            base.GetObjectData(info, context);

            if( info == null )
                throw new ArgumentNullException("info");

            info.AddValue(ErrorCodeKey, this._errorCode);
        }
        #endregion

        #region [Class Properties]
        /// <include file='Doc/TdmsException.xml' path='TdmsException/Class[@name="TdmsException"]/members/member[@name="P:ErrorCode"]/docs/*'/>
        public int ErrorCode
        {
            get
            {
                return _errorCode;
            }
        }
        #endregion

        #region Locals
        /// <summary>
        /// Shared by GetObjectData and the deserializing constructor; renaming it breaks reading
        /// data that was serialized under the old key.
        /// </summary>
        private const string ErrorCodeKey    = "ErrorCode";
        /// <summary>
        /// Assigned only in constructors; no member changes it afterwards.
        /// </summary>
        private int        _errorCode;
        #endregion


    }
}
