/*
 * Holds the options a TdmsFile is opened or created with: file format, access, buffering and byte
 * order. Every constructor chains to the four-argument one, fills missing values from the
 * defaults, and validates each enum before storing it. The setters repeat the same checks, so an
 * instance never holds an undeclared enum value. TdmsFile reads these values when it opens an
 * existing file or creates a new one. It rejects Version10 combined with an explicit byte order
 * there rather than here.
 */
namespace NationalInstruments.Tdms
{
    using System;
    using NationalInstruments.Restricted;
    using System.Diagnostics.CodeAnalysis;

    /// <include file='Doc/TdmsFileOptions.xml' path='TdmsFileOptions/Class[@name="TdmsFileOptions"]/docs/*'/>
    public class TdmsFileOptions
    {
        /// <summary>
        /// Defaults are Version20, ReadWrite, buffering disabled and Native byte order;
        /// TdmsFile.Open(access) relies on them when it builds fresh options.
        /// </summary>
        private const TdmsFileFormat defaultFileFormat        = TdmsFileFormat.Version20;
        private const TdmsFileAccess defaultAccess            = TdmsFileAccess.ReadWrite;
        private const bool defaultBufferingDisabled           = true;
        private const TdmsByteOrder defaultByteOrder          = TdmsByteOrder.Native;

        /// <summary>
        /// These stay mutable after construction; TdmsFile reads them when Open runs, so later
        /// changes affect only later opens that use this instance.
        /// </summary>
        private TdmsFileFormat fileFormat;
        private TdmsFileAccess access;
        private bool bufferingDisabled;
        private TdmsByteOrder byteOrder;

        /// <include file='Doc/TdmsFileOptions.xml' path='TdmsFileOptions/Class[@name="TdmsFileOptions"]/members/member[@name="M:TdmsFileOptions"]/docs/*'/>
        public TdmsFileOptions()
            : this(defaultFileFormat, defaultAccess, defaultBufferingDisabled, defaultByteOrder)
        {
        }

        /// <include file='Doc/TdmsFileOptions.xml' path='TdmsFileOptions/Class[@name="TdmsFileOptions"]/members/member[@name="M:TdmsFileOptions(NationalInstruments.Tdms.TdmsFileFormat)"]/docs/*'/>
        public TdmsFileOptions(TdmsFileFormat fileFormat)
            : this(fileFormat, defaultAccess, defaultBufferingDisabled, defaultByteOrder)
        {
        }

        /// <include file='Doc/TdmsFileOptions.xml' path='TdmsFileOptions/Class[@name="TdmsFileOptions"]/members/member[@name="M:TdmsFileOptions(NationalInstruments.Tdms.TdmsFileFormat,NationalInstruments.Tdms.TdmsFileAccess)"]/docs/*'/>
        public TdmsFileOptions(TdmsFileFormat fileFormat, TdmsFileAccess access)
            : this(fileFormat, access, defaultBufferingDisabled, defaultByteOrder)
        {
        }

        /// <include file='Doc/TdmsFileOptions.xml' path='TdmsFileOptions/Class[@name="TdmsFileOptions"]/members/member[@name="M:TdmsFileOptions(NationalInstruments.Tdms.TdmsFileFormat,NationalInstruments.Tdms.TdmsFileAccess,System.Boolean)"]/docs/*'/>
        public TdmsFileOptions(TdmsFileFormat fileFormat, TdmsFileAccess access, bool bufferingDisabled)
            : this(fileFormat, access, bufferingDisabled, defaultByteOrder)
        {
        }

        /// <include file='Doc/TdmsFileOptions.xml' path='TdmsFileOptions/Class[@name="TdmsFileOptions"]/members/member[@name="M:TdmsFileOptions(NationalInstruments.Tdms.TdmsFileFormat,NationalInstruments.Tdms.TdmsFileAccess,System.Boolean,NationalInstruments.Tdms.TdmsByteOrder)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods", MessageId = "2:value") ]
        [ SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods", MessageId = "3:value") ]
        [ SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods", MessageId = "4:value") ]
        public TdmsFileOptions(TdmsFileFormat fileFormat, TdmsFileAccess access, bool bufferingDisabled, TdmsByteOrder byteOrder)
        {
            // Each enum is checked with Enum.IsDefined, so a cast such as (TdmsFileAccess)2
            // throws. The checks run in order, so a bad format is reported before a bad access,
            // and a bad access before a bad byte order.
            if( !Enum.IsDefined(typeof(TdmsFileFormat), fileFormat) )
                throw ExceptionBuilderBase.InvalidEnumArgument("fileFormat", (int)fileFormat, typeof(TdmsFileFormat));
            if( !Enum.IsDefined(typeof(TdmsFileAccess), access) )
                throw ExceptionBuilderBase.InvalidEnumArgument("access", (int)access, typeof(TdmsFileAccess));
            if( !Enum.IsDefined(typeof(TdmsByteOrder), byteOrder) )
                throw ExceptionBuilderBase.InvalidEnumArgument("byteOrder", (int)byteOrder, typeof(TdmsByteOrder));

            // Fields are stored only after all three checks pass.
            this.fileFormat = fileFormat;
            this.access = access;
            this.bufferingDisabled = bufferingDisabled;
            this.byteOrder = byteOrder;
        }

        /// <include file='Doc/TdmsFileOptions.xml' path='TdmsFileOptions/Class[@name="TdmsFileOptions"]/members/member[@name="P:FileFormat"]/docs/*'/>
        public TdmsFileFormat FileFormat
        {
            get
            {
                return fileFormat;
            }
            set
            {
                // The exception names the parameter fileFormat, matching the constructor, rather
                // than value.
                if( !Enum.IsDefined(typeof(TdmsFileFormat), value) )
                    throw ExceptionBuilderBase.InvalidEnumArgument("fileFormat", (int)value, typeof(TdmsFileFormat));
                if( fileFormat != value )
                    fileFormat = value;
            }
        }

        /// <include file='Doc/TdmsFileOptions.xml' path='TdmsFileOptions/Class[@name="TdmsFileOptions"]/members/member[@name="P:Access"]/docs/*'/>
        public TdmsFileAccess Access
        {
            get
            {
                return access;
            }
            set
            {
                // TdmsFile uses this to choose between opening read-only and being allowed to
                // create a missing file.
                if( !Enum.IsDefined(typeof(TdmsFileAccess), value) )
                    throw ExceptionBuilderBase.InvalidEnumArgument("access", (int)value, typeof(TdmsFileAccess));
                if( access != value )
                    access = value;
            }
        }

        /// <include file='Doc/TdmsFileOptions.xml' path='TdmsFileOptions/Class[@name="TdmsFileOptions"]/members/member[@name="P:BufferingDisabled"]/docs/*'/>
        public bool BufferingDisabled
        {
            get
            {
                return bufferingDisabled;
            }
            set
            {
                // Any bool is accepted; TdmsFile passes this flag on when opening or creating the
                // file.
                if( bufferingDisabled != value )
                    bufferingDisabled = value;
            }
        }

        /// <include file='Doc/TdmsFileOptions.xml' path='TdmsFileOptions/Class[@name="TdmsFileOptions"]/members/member[@name="P:ByteOrder"]/docs/*'/>
        public TdmsByteOrder ByteOrder
        {
            get
            {
                return byteOrder;
            }
            set
            {
                // With Version10, Native is the only byte order TdmsFile accepts; the check here
                // only makes sure the value is declared.
                if( !Enum.IsDefined(typeof(TdmsByteOrder), value) )
                    throw ExceptionBuilderBase.InvalidEnumArgument("byteOrder", (int)value, typeof(TdmsByteOrder));
                if( byteOrder != value )
                    byteOrder = value;
            }
        }

    }
}
