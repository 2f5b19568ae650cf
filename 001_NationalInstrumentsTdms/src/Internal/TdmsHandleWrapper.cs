using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Security.Permissions;
using System.Text;

namespace NationalInstruments.Tdms.Internal
{
    /// <summary>
    /// This is a single process-wide lock shared by the file and channel group handle releases, so
    /// that closing and validity checks do not overlap between them.
    /// </summary>
    internal static class SyncLock
    {
        public static readonly object SyncRoot = new object();
    }



    /// <summary>
    /// Maintains track of unique items associated with a TdmsFile, TdmsChannelGroup, or TdmsChannel instance.
    /// </summary>
    internal class PropertyCache
    {
        private Hashtable m_properties;
        private PropertyOwnerKind m_type;
        private ITdmsContainerObject m_container;

        /// <summary>
        /// Initializes the PropertyCache class for use with a TdmsFile.
        /// </summary>
        /// <param name="file">The TdmsFile associated with the PropertyCache instance to be initialized.</param>
        public PropertyCache(TdmsFile file)
        {
            m_properties = new Hashtable();
            m_container = file;
            m_type = PropertyOwnerKind.File;
        }

        /// <summary>
        /// Initializes the PropertyCache class for use with a TdmsChannelGroup.
        /// </summary>
        /// <param name="group">The TdmsChannelGroup associated with the PropertyCache instance to be initialized.</param>
        public PropertyCache(TdmsChannelGroup group)
        {
            m_properties = new Hashtable();
            m_container = group;
            m_type = PropertyOwnerKind.ChannelGroup;
        }

        /// <summary>
        /// Initializes the PropertyCache class for use with a TdmsChannel.
        /// </summary>
        /// <param name="channel">The TdmsChannel associated with the PropertyCache instance to be initialized.</param>
        public PropertyCache(TdmsChannel channel)
        {
            m_properties = new Hashtable();
            m_container = channel;
            m_type = PropertyOwnerKind.Channel;
        }

        /// <summary>
        /// Records a property name as having been retrieved for a TDMS item.
        /// </summary>
        /// <param name="name">Name of the property to be recorded.</param>
        public void MarkLoaded(string name)
        {
            // The check keeps Add from throwing on a name that has already been recorded.
            // Recording the same name twice has no effect.
            if (!m_properties.Contains(name))
            {
                // Only the key is used. The value stays null, so the table acts as a set of
                // property names known to exist.
                m_properties.Add(name, null);
            }
        }

        /// <summary>
        /// Determines whether a specified property has been accessed from the TDMS file before or not.
        /// If it has been accessed before it is already in the container's mantained list of properties.
        /// If it is not in the list, check the file to see if the property exists.  If it does add the 
        /// property to the container's mantained list for future reference.  This prevents the property
        /// from needing to be retrieved later.
        /// </summary>
        /// <param name="name">Name of the property to be checked.</param>
        /// <returns>True if the specified property is known or exists in the file.</returns>
        public bool HasProperty(string name)
        {
            // Names that are already cached answer true without a native call. A name found
            // missing is not cached, so it is checked in the file again on every call.
            bool propExists = m_properties.Contains(name);

            if (propExists == false)
            {
                // Item has not been accessed before, perform the add to be tracked.
                switch (m_type)
                {
                    case PropertyOwnerKind.File:
                        TdmsFile tdmsFile = (TdmsFile)m_container;
                        propExists = FileOperations.FilePropertyExists(tdmsFile.Handle, name);
                        break;
                    case PropertyOwnerKind.Channel:
                        TdmsChannel tdmsChannel = (TdmsChannel)m_container;
                        propExists = TdmsDataAccessor.ChannelPropertyExists(tdmsChannel.Handle, name);
                        break;
                    case PropertyOwnerKind.ChannelGroup:
                        TdmsChannelGroup tdmsGroup = (TdmsChannelGroup)m_container;
                        propExists = TdmsChannelHelper.ChannelGroupPropertyExists(tdmsGroup.Handle, name);
                        break;
                    // An owner kind not handled above is reported as having no such property.
                    default:
                        propExists = false;
                        break;
                }

                // Only positive answers are remembered. A property added to the file later can
                // still be found by a later call.
                if (propExists)
                {
                    MarkLoaded(name);
                }                
            }

            return propExists;
        }
    }

    /// <summary>
    /// Provides a managed wrapper for the C TDMS_File_Ptr type.
    /// </summary>
    internal class FileHandle : SafeHandle
    {
        /// <summary>
        /// Zero is the invalid value, and the base class owns the handle, so ReleaseHandle runs
        /// when the handle is disposed or finalized. The parameterless form is also the one used
        /// when the handle is returned through an out parameter from a native call.
        /// </summary>
        private FileHandle()
            : base(IntPtr.Zero, true)
        {
        }

        /// <summary>
        /// This wraps a pointer that the library already returned. From now on this wrapper is
        /// responsible for closing it.
        /// </summary>
        internal FileHandle(IntPtr handle)
            : this()
        {
            SetHandle(handle);
        }

        /// <summary>
        /// Gets a value indicating whether the handle is invalid.
        /// </summary>
        /// <value>
        /// True if the handle is not valid.
        /// </value>
        public override bool IsInvalid
        {
            // A zero pointer means the handle was never opened or has already been released; a
            // handle closed by FileOperations.CloseFile is marked closed.
            get { return handle == IntPtr.Zero || IsClosed; }
        }

        /// <summary>
        /// Releases the handle by calling TDMS_CloseFile.
        /// </summary>
        /// <returns>
        /// True if the call was successful. False otherwise.
        /// </returns>
        protected override bool ReleaseHandle()
        {
            int status = 0;
            // This takes the same lock that ChannelGroupHandle uses in its release, so a group
            // release cannot see this file as still valid while it is being closed.
            lock (SyncLock.SyncRoot)
            {
                // HandleRef keeps this wrapper reachable until the native call returns, so it
                // cannot be finalized in the middle of the call.
                HandleRef hRef = new HandleRef(this, this.handle);
                status = TdmsNativeMethods.TDMS_CloseFile(hRef);
                // The handle is cleared inside the lock, right after the close. Group handles that
                // check IsInvalid under the same lock then know the file is gone and skip their
                // own native close.
                handle = IntPtr.Zero;
            }

            // Only negative status values count as failure. A false return lets the SafeHandle
            // machinery see that the release failed.
            if (status >= 0)
            {
                return ( true );
            }

            return ( false );
        }
    }

    /// <summary>
    /// Each method is a thin wrapper over a native call. A failing status is turned into an
    /// exception by ExceptionBuilder.CheckErrorAndThrow before any result is returned.
    /// </summary>
    internal static class FileOperations
    {
        /// <summary>
        /// Create a new TDMS_File, RAW only.
        /// </summary>
        /// <param name="path">The name of the TDMS file.</param>
        /// <param name="options">The TdmsFileOptions object associated with the file.</param>
        /// <param name="title">A string for the "title" property/value for the file.</param>
        /// <param name="author">A string for the "author" property/value for the file.</param>
        /// <param name="description">A string for the "description" property/value for the file.</param>
        /// <param name="url">A string for the "url" property/value for the file.</param>
        public static FileHandle CreateFile(string path, 
                                                    TdmsFileOptions options,
                                                    string title, 
                                                    string author, 
                                                    string description,
                                                    string url)
        {
            FileHandle fileHandle;

            // Converting BufferingDisabled gives 1 for true and 0 for false, which is the integer
            // form the native call takes. Title, author, description and url are written as file
            // properties when the file is created.
            int status = TdmsNativeMethods.TDMS_CreateFileEx(path, options.FileFormat, options.ByteOrder ,
                                                   Convert.ToUInt32(options.BufferingDisabled),
                                                   title, author, description, url, out fileHandle);
            // If the status signals an error, an exception is thrown, and the out handle is not
            // returned to the caller.
            ExceptionBuilder.CheckErrorAndThrow(status);
            return (fileHandle);
        }

        /// <summary>
		/// Add a new channel group.
		/// </summary>
		/// <param name="file">The SafeHandle for the TdmsFile.</param>
		/// <param name="name">The name of the new channel group.</param>
        /// <param name="description">The group description.</param>
        public static ChannelGroupHandle AddChannelGroup(FileHandle file,
                                                                 string name, 
                                                                 string description)
        {
            ChannelGroupHandle groupHandle;

            int status = TdmsNativeMethods.TDMS_AddChannelGroup(file, name, 
                                                       description, out groupHandle);
            ExceptionBuilder.CheckErrorAndThrow(status);
            return (groupHandle);
        }

        /// <summary>
        /// Save a TDMS file.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        public static void SaveFile(FileHandle file)
        {
            int status = TdmsNativeMethods.TDMS_SaveFile(file);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Close a TDMS file. This function frees the memory used for the given TDMS file
        /// and any channel groups and channels, as well as closing any open files.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        public static void CloseFile(FileHandle file)
        {
            // The handle is marked closed under the release lock, so neither its own release nor a
            // group's release passes the freed pointer to the library again.
            int status;
            lock (SyncLock.SyncRoot)
            {
                status = TdmsNativeMethods.TDMS_CloseFile(file);
                file.SetHandleAsInvalid();
            }
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Open an existing TDMS file, with a definable buffering scheme.
        /// </summary>
        /// <param name="path">The name of the TDMS file to open.</param>
        /// <param name="ReadOnly">Whether or not to open the file in read-only mode.</param>
        /// <param name="BufferingDisabled">Whether or not buffering should be disabled.</param>
        /// <returns>SafeHandle for the TdmsFile.</returns>
        public static FileHandle OpenFile(string path, bool ReadOnly,
                                                  bool BufferingDisabled)
        {
            FileHandle file;

            // The read-only and buffering flags are passed as 1 or 0.
            int status = TdmsNativeMethods.TDMS_OpenFileEx(path, 
                                                Convert.ToInt32(ReadOnly),
                                                Convert.ToUInt32(BufferingDisabled),
                                                out file);

            ExceptionBuilder.CheckErrorAndThrow(status);
            return (file);
        }

        /// <summary>
        /// Defragment an existing TDMS data file into an optimal structure.
        /// </summary>
        /// <param name="path">The name of the TDMS file to defragment.</param>
        public static void DefragmentFile(string path)
        {
            int status = TdmsNativeMethods.TDMS_DefragmentFile(path);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Gets the format of a file.
        /// </summary>
        /// <param name="path">The specified file.</param>
        /// <returns>The file format.</returns>
        public static TdmsFileFormat GetFileFormat(string path)
        {
            TdmsFileFormat fileFormat;

            int status  = TdmsNativeMethods.TDMS_GetFileFormat(path,
                                                out fileFormat);
            ExceptionBuilder.CheckErrorAndThrow(status);
            return(fileFormat);
        }

        /// <summary>
        /// Convert between file formats
        /// </summary>
        /// <param name="path">The specified file for converting.</param>
        /// <param name="fileFormat">The target file format.</param>
        public static void ConvertFileFormat(string path, TdmsFileFormat fileFormat)
        {
            int status = TdmsNativeMethods.TDMS_ConvertFileFormat(path, fileFormat);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Get the number of channel groups in the file.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <returns>The number of channel groups in the file.</returns>
        public static uint GetChannelGroupCount(FileHandle file)
        {
            uint numGroups;

            int status = TdmsNativeMethods.TDMS_GetNumChannelGroups(file, 
                                                        out numGroups);

            ExceptionBuilder.CheckErrorAndThrow(status);
            return (numGroups);
        }

        /// <summary>
        /// Get a list of all channel groups in the file.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <returns>An array of channel group handles.</returns>
        public static ChannelGroupHandle[] GetChannelGroups(FileHandle file)
        {
            uint numGroups = GetChannelGroupCount(file);

            // An empty array is returned without calling the library when the file has no groups.
            if(numGroups == 0)
            {
                return(new ChannelGroupHandle[0]);  // Return an empty array.
            }
            else
            {
                return(FileOperations.GetChannelGroups(file, numGroups));
            }

        }

        /// <summary>
        /// numGroups sets the size of the buffer handed to the library, so it must not exceed the
        /// number of groups the file actually has.
        /// </summary>
        public static ChannelGroupHandle[] GetChannelGroups(FileHandle file, uint numGroups)
        {
            IntPtr[] groupHandles = new IntPtr[numGroups];

            int status = TdmsNativeMethods.TDMS_GetChannelGroups(file, groupHandles,
                                                        (UIntPtr)numGroups);
            ExceptionBuilder.CheckErrorAndThrow(status);

            ChannelGroupHandle[] outHandles = 
                new ChannelGroupHandle[numGroups];

            for (int i = 0; i < numGroups; i++)
            {
                // Each wrapped group keeps a reference to its file handle. Its release depends on
                // that reference to decide whether the native close is still allowed.
                outHandles[i] = new ChannelGroupHandle(
                    groupHandles[i], 
                    file);
            } 

            return (outHandles);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.  Only one property type will be populated.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="type">The System.Type for the property being set.</param>
        /// <param name="value">The value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, Type type, object value)
        {
            if (type == typeof(SByte))
            {
                SByte val = (SByte)value;
                SetFileProperty(file, propName, val);
            }
            else if (type == typeof(Byte))
            {
                Byte val = (Byte)value;
                SetFileProperty(file, propName, val);
            }
            else if (type == typeof(Int16))
            {
                Int16 val = (Int16)value;
                SetFileProperty(file, propName, val);
            }
            else if (type == typeof(UInt16))
            {
                UInt16 val = (UInt16)value;
                SetFileProperty(file, propName, val);
            }
            else if (type == typeof(Int32))
            {
                Int32 val = (Int32)value;
                SetFileProperty(file, propName, val);
            }
            else if (type == typeof(UInt32))
            {
                UInt32 val = (UInt32)value;
                SetFileProperty(file, propName, val);
            }
            else if (type == typeof(Int64))
            {
                Int64 val = (Int64)value;
                SetFileProperty(file, propName, val);
            }
            else if (type == typeof(UInt64))
            {
                UInt64 val = (UInt64)value;
                SetFileProperty(file, propName, val);
            }
            else if (type == typeof(Single))
            {
                Single val = (Single)value;
                SetFileProperty(file, propName, val);
            }
            else if (type == typeof(Double))
            {
                Double val = (Double)value;
                SetFileProperty(file, propName, val);
            }
            else if (type == typeof(String))
            {
                // A string uses "as", so a null value passes through as a null string instead of
                // failing a cast.
                String val = value as String;
                SetFileProperty(file, propName, val);
            }
            else if (type == typeof(Boolean))
            {
                Boolean val = (Boolean)value;
                SetFileProperty(file, propName, val);
            }
            else if (type == typeof(DateTime) || type == typeof(PrecisionDateTime))
            {
                if (value is DateTime)
                {
                    DateTime val = (DateTime)value;
                    SetFileProperty(file, propName, val);
                }
                else if (value is PrecisionDateTime)
                {
                    PrecisionDateTime val = (PrecisionDateTime)value;
                    SetFileProperty(file, propName, val);
                }
            }
            else
            {
                throw ExceptionBuilder.UnknownDataType();
            }
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The Int8 value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, SByte val)
        {
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.Int8,
                                                        new SByte[1] { val });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The UInt8 value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, Byte val)
        {
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.UInt8,
                                                        new Byte[1] { val });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The Int16 value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, Int16 val)
        {
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.Int16,
                                                        new Int16[1] { val });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The UInt16 value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, UInt16 val)
        {
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.UInt16,
                                                        new UInt16[1] { val });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The Int32 value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, Int32 val)
        {
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.Int32,
                                                        new Int32[1] { val });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The UInt32 value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, UInt32 val)
        {
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.UInt32,
                                                        new UInt32[1] { val });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The Int64 value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, Int64 val)
        {
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.Int64,
                                                        new Int64[1] { val });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The UInt64 value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, UInt64 val)
        {
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.UInt64,
                                                        new UInt64[1] { val });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The float value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, Single val)
        {
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.Float,
                                                        new Single[1] { val });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The double value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, Double val)
        {
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.Double,
                                                        new Double[1] { val });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The string value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, String val)
        {
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.String,
                                                        new string[1] { val });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The Bool value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, Boolean val)
        {
            // Booleans are stored as a single byte: 1 for true and 0 for false.
            byte byteVal = Convert.ToByte(val);
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.Boolean,
                                                        new byte[1] { byteVal });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The DateTime value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, DateTime val)
        {
            // DateTime is converted into the library's timestamp structure before it is stored as
            // a TimeStamp property.
            TdmsTimestamp tdmsTime = TdmsDataConverter.DateTimeToTdmsDateTime(val);
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.DateTime,
                                                        new TdmsTimestamp[1] { tdmsTime });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Sets a property on the TDMS TdmsFile.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The PrecisionDateTime value to set the property to.</param>
        public static void SetFileProperty(FileHandle file, string propName, PrecisionDateTime val)
        {
            TdmsTimestamp tdmsTime = TdmsDataConverter.PrecisionDateTimeToTdmsDateTime(val);
            int status = TdmsNativeMethods.TDMS_SetFileProperty(file, propName,
                                                        TdmsPropertyDataType.DateTime, 
                                                        new TdmsTimestamp[1] { tdmsTime });
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Gets a file property.  Only one property type will be populated.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="type">The System.Type for the property being retrieved.</param>
        /// <param name="kind">The System.DateTimeKind for time/date PropName types.</param>
        /// <param name="val">The returned object value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName, Type type,
                                       DateTimeKind kind, out Object val)
        {
            val = null;
            if (type == typeof(SByte))
            {
                SByte value;
                GetFileProperty(file, propName, out value);
                val = value;
            }
            else if (type == typeof(Byte))
            {
                Byte value;
                GetFileProperty(file, propName, out value);
                val = value;
            }
            else if (type == typeof(Int16))
            {
                Int16 value;
                GetFileProperty(file, propName, out value);
                val = value;
            }
            else if (type == typeof(UInt16))
            {
                UInt16 value;
                GetFileProperty(file, propName, out value);
                val = value;
            }
            else if (type == typeof(Int32))
            {
                Int32 value;
                GetFileProperty(file, propName, out value);
                val = value;
            }
            else if (type == typeof(UInt32))
            {
                UInt32 value;
                GetFileProperty(file, propName, out value);
                val = value;
            }
            else if (type == typeof(Int64))
            {
                Int64 value;
                GetFileProperty(file, propName, out value);
                val = value;
            }
            else if (type == typeof(UInt64))
            {
                UInt64 value;
                GetFileProperty(file, propName, out value);
                val = value;
            }
            else if (type == typeof(Single))
            {
                Single value;
                GetFileProperty(file, propName, out value);
                val = value;
            }
            else if (type == typeof(Double))
            {
                Double value;
                GetFileProperty(file, propName, out value);
                val = value;
            }
            else if (type == typeof(String))
            {
                String value;
                GetFileProperty(file, propName, out value);
                val = value;
            }
            else if (type == typeof(Boolean))
            {
                Boolean value;
                GetFileProperty(file, propName, out value);
                val = value;
            }
            else if (type == typeof(DateTime))
            {
                DateTime value;
                GetFileProperty(file, propName, kind, out value);
                val = value;
            }
            else if (type == typeof(PrecisionDateTime))
            {
                PrecisionDateTime value;
                GetFileProperty(file, propName, kind, out value);
                val = value;
            }
            else
            {
                throw ExceptionBuilder.UnknownDataType();
            }
        }

        /// <summary>
        /// Gets the Int8 value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The returned Int8 value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        out SByte val)
        {
            // The last argument is the size of the value buffer in bytes. It matches the size of
            // the type: 1 for 8-bit types, 2 for 16-bit, 4 for 32-bit and float, and 8 for 64-bit
            // and double.
            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out val,
                                                        (UIntPtr)1u);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Gets the UInt8 value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The returned UInt8 value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        out Byte val)
        {
            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out val,
                                                        (UIntPtr)1u);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Gets the Int16 value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The returned Int16 value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        out Int16 val)
        {
            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out val,
                                                        (UIntPtr)2u);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Gets the UInt16 value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The returned UInt16 value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        out UInt16 val)
        {
            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out val,
                                                        (UIntPtr)2u);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Gets the Int32 value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The returned Int32 value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        out Int32 val)
        {
            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out val,
                                                        (UIntPtr)4u);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Gets the UInt32 value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The returned UInt32 value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        out UInt32 val)
        {
            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out val,
                                                        (UIntPtr)4u);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Gets the Int64 value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The returned Int64 value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        out Int64 val)
        {
            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out val,
                                                        (UIntPtr)8u);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Gets the UInt64 value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The returned UInt64 value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        out UInt64 val)
        {
            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out val,
                                                        (UIntPtr)8u);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Gets the float value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The returned float value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        out Single val)
        {
            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out val,
                                                        (UIntPtr)4u);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Gets the double value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The returned double value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        out Double val)
        {
            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out val,
                                                        (UIntPtr)8u);
            ExceptionBuilder.CheckErrorAndThrow(status);
        }

        /// <summary>
        /// Gets the string value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The returned string value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        out String val)
        {
            // Two native calls are needed because the string property length is not known in
            // advance. The ordering is required: the length call must come before the read.
            uint length = 0;
            int status = TdmsNativeMethods.TDMS_GetFileStringPropertyLength(file, propName, ref length);
            ExceptionBuilder.CheckErrorAndThrow(status);

            // The first call gets the string length, and the builder is sized to it. The size
            // passed on the second call counts one extra character for the terminating null. For
            // example, a 5-character value is read with a size of 6.
            StringBuilder stringBuilder = new StringBuilder((int)length);
            status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, 
                                                    stringBuilder, (UIntPtr)(length + 1));
            ExceptionBuilder.CheckErrorAndThrow(status);
            val = stringBuilder.ToString();
        }

        /// <summary>
        /// Gets the bool value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="val">The returned bool value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        out Boolean val)
        {
            byte byteVal;

            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out byteVal,
                                                        (UIntPtr)1u);
            ExceptionBuilder.CheckErrorAndThrow(status);
            // Any nonzero stored byte reads back as true.
            val = Convert.ToBoolean(byteVal);
        }

        /// <summary>
        /// Gets the DateTime value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="kind">The System.DateTimeKind for time/date PropName types.</param>
        /// <param name="val">The returned DateTime value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        DateTimeKind kind, out DateTime val)
        {
            TdmsTimestamp tdmsTime = new TdmsTimestamp();

            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out tdmsTime,
                                                        (UIntPtr)0u);
            ExceptionBuilder.CheckErrorAndThrow(status);
            // kind decides which DateTimeKind the converted result carries.
            val = TdmsDataConverter.TdmsDateTimeToDateTime(tdmsTime, kind);
        }

        /// <summary>
        /// Gets the PrecisionDateTime value of a file property.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <param name="kind">The System.DateTimeKind for time/date PropName types.</param>
        /// <param name="val">The returned PrecisionDateTime value for the property.</param>
        public static void GetFileProperty(FileHandle file, string propName,
                                        DateTimeKind kind, out PrecisionDateTime val)
        {
            TdmsTimestamp tdmsTime = new TdmsTimestamp();

            int status = TdmsNativeMethods.TDMS_GetFileProperty(file, propName, out tdmsTime,
                                                        (UIntPtr)0u);
            ExceptionBuilder.CheckErrorAndThrow(status);
            val = TdmsDataConverter.TdmsDateTimeToPrecisionDateTime(tdmsTime, kind);
        }

        /// <summary>
		/// Check if a TDMS file has a given property.
		/// </summary>
		/// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The property name.</param>
        /// <returns>True if the TDMS file has the given property and false otherwise.</returns>
        public static bool FilePropertyExists(FileHandle file, string propName)
        {
            int propExists = 0;

            int status = TdmsNativeMethods.TDMS_FilePropertyExists(file, propName, ref propExists);
            ExceptionBuilder.CheckErrorAndThrow(status);
            // The native flag is an int, and any nonzero value means the property exists.
            return (Convert.ToBoolean(propExists));
        }

        /// <summary>
		/// Gets the number of properties for a TDMS file.
		/// </summary>
		/// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <returns>The number of properties.</returns>
        public static uint GetFilePropertyCount(FileHandle file)
        {
            UInt32 propCount = 0;

            int status = TdmsNativeMethods.TDMS_GetNumFileProperties(file, 
                                                             ref propCount);
            ExceptionBuilder.CheckErrorAndThrow(status);

            return (propCount);
        }

        /// <summary>
		/// Gets the data type of the file for the specified property.
		/// </summary>
		/// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propName">The name of the property.</param>
        /// <returns>The data type of the property.</returns>
        public static TdmsPropertyDataType GetFilePropertyType(FileHandle file, string propName)
        {
            TdmsPropertyDataType dataType;

            int status = TdmsNativeMethods.TDMS_GetFilePropertyType(file, propName, out dataType);
                                                           
            ExceptionBuilder.CheckErrorAndThrow(status);

            return (dataType);
        }

        /// <summary>
        /// Get properties array for the given tdms file.
        /// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propNames">The variable to put the property name array in.</param>
        /// <param name="propTypes">The variable to put the property types array in.</param>
        public static void GetAllFilePropertyNames(FileHandle file,
                                                out string[] propNames,
                                                out TdmsPropertyDataType[] propTypes)
        {
            // The count is read first so that the output arrays can be sized for the
            // all-properties call. A count of zero gives empty name and type arrays.
            uint propCount = GetFilePropertyCount(file);

            IntPtr[] intPtrNames = new IntPtr[propCount];
            propTypes = new TdmsPropertyDataType[propCount];

            int status = TdmsNativeMethods.TDMS_GetAllFilePropertiesInternal(file,
                                                        (UIntPtr)propCount, 
                                                        intPtrNames, propTypes,
                                                        null);
            ExceptionBuilder.CheckErrorAndThrow(status);

            // The names are copied into managed strings before the native buffers are freed.
            // Freeing them first would leave the conversion reading released memory.
            propNames = TdmsDataConverter.IntPtrArrayToAnsiStringArray(intPtrNames);

            // Free up those allocated IntPtr items.
            for (int i = 0; i < propCount; i++)
            {
                TdmsNativeMethods.TDMS_FreeMemory(intPtrNames[i]);
            }
        }

        /// <summary>
		/// Gets the values of all the TdmsFile properties.
		/// </summary>
		/// <param name="file">The SafeHandle for the TdmsFile.</param>
		/// <param name="kind">The System.DateTimeKind for time/date PropName types.</param>
        /// <param name="values">The values of all the properties.</param>
        public static void GetAllFilePropertyValues(FileHandle file,
                                                DateTimeKind kind,  
                                                out Object[] values)
        {
            // The count sizes both the type array and the value pointer array. Passing null for
            // names asks the library for values only.
            uint propCount = GetFilePropertyCount(file);

            TdmsPropertyDataType[] dataTypes = new TdmsPropertyDataType[propCount];
            IntPtr[] propValues = new IntPtr[propCount];

            int status = TdmsNativeMethods.TDMS_GetAllFilePropertiesInternal(file,
                                                        (UIntPtr)propCount, 
                                                        null, dataTypes, 
                                                        propValues);
            ExceptionBuilder.CheckErrorAndThrow(status);

            // The values are converted into managed objects before the native value buffers are
            // freed below. The data types array, filled by the same call, tells the converter how
            // to read each pointer.
            values = TdmsDataConverter.IntPtrPropertyArrayToObjectArray(propValues,
                                                                        dataTypes,
                                                                        kind);

            // Free up those allocated IntPtr items.
            for (int i = 0; i < propCount; i++)
            {
                TdmsNativeMethods.TDMS_FreeMemory(propValues[i]);
            }
        }

        /// <summary>
		/// Gets the values of a list of TdmsFile properties.
		/// </summary>
        /// <param name="file">The SafeHandle for the TdmsFile.</param>
        /// <param name="propNames">The list of property names to get the values for.</param>
		/// <param name="kind">The System.DateTimeKind for time/date PropName types.</param>
		/// <param name="values">The array of value objects.</param>
        public static void GetFilePropertyValues(FileHandle file,
                                                string [] propNames,
                                                DateTimeKind kind, 
                                                out Object[] values)
        {
            // The number of values asked for equals the number of names given. An empty name array
            // gives empty arrays throughout, and null throws a NullReferenceException here.
            UInt32 propCount = (UInt32)propNames.Length;

            TdmsPropertyDataType[] dataTypes = new TdmsPropertyDataType[propCount];
            IntPtr[] propValues = new IntPtr[propCount];

            // Convert to IntPtr[] for passing to the library.
            IntPtr[] ptrPropNames = TdmsDataConverter.StringArrayToAnsiIntPtrArray(propNames);

            int status = TdmsNativeMethods.TDMS_GetFilePropertiesInternal(file,
                                                        (UIntPtr)propCount, 
                                                        ptrPropNames, dataTypes, 
                                                        propValues);

            // Free up those allocated IntPtr items.
            foreach (IntPtr propHandle in ptrPropNames)
            {
                Marshal.FreeHGlobal(propHandle);
            }
            ExceptionBuilder.CheckErrorAndThrow(status);

            values = TdmsDataConverter.IntPtrPropertyArrayToObjectArray(propValues,
                                                                        dataTypes,
                                                                        kind);

            // Free up those allocated IntPtr items.
            for (int i = 0; i < propCount; i++)
            {
                TdmsNativeMethods.TDMS_FreeMemory(propValues[i]);
            }
        }
    }

    /// <summary>
    /// Provides a managed wrapper for the C TDMS_ChannelGroup_Ptr type.
    /// </summary>
    internal class ChannelGroupHandle : SafeHandle
    {
        // The owning file; the group is closed natively only while the file is still valid.
        private FileHandle parentFile;

        private ChannelGroupHandle()
            : base(IntPtr.Zero, true)
        {
            parentFile = null;
        }

        internal ChannelGroupHandle(IntPtr handle, FileHandle file)
            : this()
        {
            SetHandle(handle);
            parentFile = file;
        }

        /// <summary>
        /// Gets a value indicating whether the handle is invalid.
        /// </summary>
        /// <value>
        /// True if the handle is not valid.
        /// </value>
        public override bool IsInvalid
        {
            get { return handle == IntPtr.Zero; }
        }

        /// <summary>
        /// This returns the file handle that was given when the group was wrapped. It returns null
        /// only when the private constructor was used alone.
        /// </summary>
        internal FileHandle GetOwnerFile()
        {
            return (parentFile);
        }

        /// <summary>
        /// Releases the handle by calling TDMS_CloseChannelGroup.
        /// </summary>
        /// <returns>
        /// True if the call was successful. False otherwise.
        /// </returns>
        protected override bool ReleaseHandle()
        {
            int status = 0;
            // The shared lock serializes this release with the file handle's release, so the
            // parent's validity check below and the native close of the group cannot interleave
            // with the file closing on another thread.
            lock (SyncLock.SyncRoot)
            {
                // The group is closed natively only while its owning file handle is still valid.
                // Once the file is released, the group handle is only cleared. Closing the file
                // frees the memory of its channel groups, so the group pointer must not be passed
                // to the library after that.
                if (parentFile != null && !parentFile.IsInvalid)
                {
                    HandleRef hRef = new HandleRef(this, this.handle);
                    status = TdmsNativeMethods.TDMS_CloseChannelGroup(hRef);
                }
                // The handle is cleared whether or not the native close ran, so the same pointer
                // is never released twice.
                handle = IntPtr.Zero;
            }
            // Native status codes below zero mean failure. Zero, and positive values such as
            // warnings, count as a successful release. If the native close was skipped, the status
            // stays 0 and the release reports success.
            if (status >= 0)
            {
                return ( true );
            }

            return ( false );
        }
    }
}
