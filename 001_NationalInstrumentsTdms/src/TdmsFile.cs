/*
 * Wraps one TDMS file on disk: it opens or creates the file, reads and writes its file-level
 * string properties, adds and finds channel groups, and saves. Most members take the one lock
 * reached through SyncLock.SyncRoot. Because C# locks are reentrant, nested calls such as Open()
 * into Open(access) do not deadlock. The constructor validates the path, computes an upper-cased
 * full path that is handed to child collections, groups and properties, and then opens or creates
 * the file. Writes go through SaveOrMarkModified, which saves at once or only sets the modified
 * flag, depending on AutoSave. Most members throw when the handle is null, which is the state
 * after Close or Dispose.
 */
namespace NationalInstruments.Tdms
{
    using System;
    using System.ComponentModel;
    using System.Diagnostics.CodeAnalysis;
    using System.Globalization;
    using System.IO;
    using System.Threading;
    using System.Collections.Generic;
    using NationalInstruments.Tdms.Internal;
    using NationalInstruments.Restricted;

    /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/docs/*'/>
    [ SuppressMessage("Microsoft.Design", "CA1063:ImplementIDisposableCorrectly", Scope="member", Target="NationalInstruments.Tdms.TdmsFile.Dispose(System.Boolean):System.Void")]
    public sealed class TdmsFile : ITdmsContainerObject, IDisposable
    {
        /// <summary>
        /// Names of the string properties behind Name, Description, Title and Author;
        /// GetChannelGroup also matches groups by the name property.
        /// </summary>
        private const string NameProperty           = "name";
        private const string DescriptionProperty    = "description";
        private const string TitleProperty          = "title";
        private const string AuthorProperty         = "author";

        private const string NameDefault            = "";
        private const string DescriptionDefault     = "";
        private const string TitleDefault           = "";
        private const TdmsFileAccess AccessDefault  = TdmsFileAccess.ReadWrite;

        /// <summary>
        /// Delete accepts only paths ending in this extension, and it also removes the same path
        /// with the suffix appended.
        /// </summary>
        private const string TdmsFileExtension        = ".tdms";
        private const string TdmsIndexFileSuffix      = "_index";

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="F:_handle"]/docs/*'/>
        private FileHandle          _handle;
        /// <summary>
        /// _path keeps the caller's spelling; _internalPath is the rooted, upper-cased form passed
        /// to groups, collections and properties.
        /// </summary>
        private string              _path          = String.Empty;
        private string              _internalPath  = String.Empty;
        private bool                _open;
        private bool                _modified;
        /// <summary>
        /// True from the start and set true again at the end of construction; when false, writes
        /// only set _modified until Save is called.
        /// </summary>
        private bool                _autoSave = true;
        private TdmsFileAccess      _access;
        /// <summary>
        /// Defaults to Local; the setter allows only Local or Utc.
        /// </summary>
        private DateTimeKind        _dateTimeKind  = DateTimeKind.Local;
        /// <summary>
        /// Consulted before the file when checking whether a property exists, in GetPropertyValue,
        /// GetProperty and HasProperty.
        /// </summary>
        private PropertyCache       _propertyCache;
        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:TdmsFile(System.String)"]/docs/*'/>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Obsolete("Use TdmsFile(string, TdmsFileOptions) to achieve the same functionality.")]
        public TdmsFile(string path)
            : this(path, TdmsFileAccess.ReadWrite)
        {}

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:TdmsFile(System.String,NationalInstruments.Tdms.TdmsFileAccess)"]/docs/*'/>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Obsolete("Use TdmsFile(string, TdmsFileOptions) to achieve the same functionality.")]
        public TdmsFile(string path, TdmsFileAccess access)
            : this(path, new TdmsFileOptions(TdmsFileFormat.Version10, access))
        {}

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:TdmsFile(System.String,NationalInstruments.Tdms.TdmsFileOptions)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="1:path")]
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
            MessageId="2:fileOptions")]
        public TdmsFile(string path, TdmsFileOptions fileOptions)
        {
            // The whole construction runs under the shared lock, so no other locked TdmsFile call
            // can interleave with opening or creating the file.
            lock(SyncLock.SyncRoot)
            {
                var license = new TdmsLicenser();

                // A null path, an empty path and null options are rejected before the path is
                // resolved or the file is touched.
                if( path == null )
                    throw ExceptionBuilderBase.ArgumentNull("path");
                if( path.Length == 0 )
                    throw ExceptionBuilderBase.EmptyString("path");
                if( fileOptions == null )
                    throw ExceptionBuilderBase.ArgumentNull("fileOptions");

                // Version10 accepts only Native byte order; an explicit BigEndian or LittleEndian
                // with Version10 throws NotSupported. The obsolete constructors pass Version10
                // with the default Native order, so they get through.
                if( fileOptions.FileFormat == TdmsFileFormat.Version10 && (fileOptions.ByteOrder == TdmsByteOrder.BigEndian || fileOptions.ByteOrder == TdmsByteOrder.LittleEndian) )
                    throw ExceptionBuilderBase.NotSupported();

                // Set up the .path and .internalPath member variables.  .path is the path
                // the user passed in.  .internalPath is the full path (including drive
                // letter, and all uppercase).
                try
                {
                    // A relative path is resolved against the current directory. For example,
                    // "data\run.tdms" in C:\work becomes "C:\WORK\DATA\RUN.TDMS" after
                    // upper-casing, so paths that differ only in case share one internal path.
                    string fullPath = path;
                    if( !System.IO.Path.IsPathRooted(path) )
                        fullPath = System.IO.Path.GetFullPath(path);
                    _path = path;
                    _internalPath = fullPath.ToUpper(System.Globalization.CultureInfo.InvariantCulture);
                }
                catch( Exception )
                {
                    // Any failure from the path APIs, such as invalid characters, surfaces as
                    // InvalidFilePath, and the original exception is dropped.
                    throw ExceptionBuilder.InvalidFilePath();
                }

                // Created before Open, so property lookups have a cache as soon as the handle
                // exists.
                _propertyCache = new PropertyCache(this);

                // Opens the file if it exists and creates it otherwise; with Read access on a
                // missing file this throws, and the object is never constructed.
                Open(fileOptions);
                _autoSave = true;
            }
        }

        public void Dispose()
        {
            // Close(true) does nothing when the handle is already null, so Dispose may be called
            // after Close, or more than once, without error.
            Close(true);
            GC.SuppressFinalize(this);
        }

        [ SuppressMessage("Microsoft.Usage","CA2213:DisposableFieldsShouldBeDisposed", MessageId="NationalInstruments.Tdms.Internal.FileHandle.Dispose")]
        private void Close(bool dispose)
        {
            lock(SyncLock.SyncRoot)
            {
                if( _handle != null )
                {
                    _handle.Close();
                    // With dispose false, the handle is closed but stays assigned, and _open and
                    // _modified keep their values. Only the true path resets the object to the
                    // null-handle state that Open can reopen from.
                    if( dispose )
                    {
                        _handle.Dispose();
                        _handle = null;
                        _open = false;
                        _modified = false;
                    }
                }
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="P:Handle"]/docs/*'/>
        internal FileHandle Handle
        {
            get
            {
                // Null after Close or Dispose, which is how the public members detect a closed
                // file.
                return _handle;
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="P:IsOpen"]/docs/*'/>
        public bool IsOpen
        {
            get
            {
                // Set by a successful Open and cleared only by Close(true).
                return _open;
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="P:IsModified"]/docs/*'/>
        public bool IsModified
        {
            get
            {
                // Set by writes made while AutoSave is off; cleared by Save, Open and Close(true).
                return _modified;
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="P:AutoSave"]/docs/*'/>
        public bool AutoSave
        {
            get
            {
                return _autoSave;
            }
            set
            {
                // Affects only later writes; turning it on does not save changes that are already
                // marked as modified.
                _autoSave = value;
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="P:Path"]/docs/*'/>
        public string Path
        {
            get
            {
                // Returns the path exactly as given to the constructor, not the resolved,
                // upper-cased form.
                return _path;
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="P:Access"]/docs/*'/>
        public TdmsFileAccess Access
        {
            // Holds the access of the last successful Open; Close does not reset it.
            get
            {
                return _access;
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="P:FileFormat"]/docs/*'/>
        public TdmsFileFormat FileFormat
        {
            get
            {
                lock(SyncLock.SyncRoot)
                {
                    if( _handle == null )
                        throw ExceptionBuilder.FileNotInitialized();
                    // Needs an open handle, but reads the format by the caller's path rather than
                    // through the handle.
                    return FileOperations.GetFileFormat(_path);
                }
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:GetFileFormat(System.String)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="0:path")]
        public static TdmsFileFormat GetFileFormat(string path)
        {
            lock(SyncLock.SyncRoot)
            {
                // Validate the arguments
                if( path == null )
                    throw ExceptionBuilderBase.ArgumentNull("path");
                if( path.Length == 0 )
                    throw ExceptionBuilderBase.EmptyString("path");
                // Unlike the instance property, this needs no TdmsFile instance, but the file must
                // already exist.
                if( !File.Exists(path) )
                    throw ExceptionBuilder.InvalidFilePath();

                return FileOperations.GetFileFormat(path);
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="P:Name"]/docs/*'/>
        public string Name
        {
            get
            {
                lock(SyncLock.SyncRoot)
                {
                    // Returns an empty string when the property is absent or is not a string.
                    return GetPropertyValue(NameProperty);
                }
            }
            set
            {
                lock(SyncLock.SyncRoot)
                {
                    // Null throws; otherwise the value is written and then saved or marked as
                    // modified, according to AutoSave.
                    SetPropertyValue(value, NameProperty);
                }
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="P:Description"]/docs/*'/>
        public string Description
        {
            get
            {
                lock(SyncLock.SyncRoot)
                {
                    return GetPropertyValue(DescriptionProperty);
                }
            }
            set
            {
                lock(SyncLock.SyncRoot)
                {
                    SetPropertyValue(value, DescriptionProperty);
                }
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="P:Title"]/docs/*'/>
        public string Title
        {
            get
            {
                lock(SyncLock.SyncRoot)
                {
                    return GetPropertyValue(TitleProperty);
                }
            }
            set
            {
                lock(SyncLock.SyncRoot)
                {
                    SetPropertyValue(value, TitleProperty);
                }
            }
        }
        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="P:Author"]/docs/*'/>
        public string Author
        {
            get
            {
                lock(SyncLock.SyncRoot)
                {
                    return GetPropertyValue(AuthorProperty);
                }
            }
            set
            {
                lock(SyncLock.SyncRoot)
                {
                    SetPropertyValue(value, AuthorProperty);
                }
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="P:DateTimeKind"]/docs/*'/>
        public DateTimeKind DateTimeKind
        {
            get
            {
                return _dateTimeKind;
            }
            [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                        MessageId="0:value")]
            set
            {
                // Enum.IsDefined catches out-of-range cast values; the next check then rejects
                // Unspecified, which is defined but not supported.
                if( !Enum.IsDefined(typeof(DateTimeKind), value) )
                    throw ExceptionBuilderBase.InvalidEnumArgument("value", (int)value, typeof(DateTimeKind));
                if( (value != DateTimeKind.Local) && (value != DateTimeKind.Utc) )
                    throw ExceptionBuilderBase.NotSupported();
                _dateTimeKind = value;
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:Open"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="0:access")]
        public void Open()
        {
            lock(SyncLock.SyncRoot)
            {
                // The nested lock is fine because Monitor locks are reentrant on the same thread.
                Open(AccessDefault);
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:Open(NationalInstruments.Tdms.TdmsFileAccess)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="0:access")]
        public void Open(TdmsFileAccess access)
        {
            lock(SyncLock.SyncRoot)
            {
                if( !Enum.IsDefined(typeof(TdmsFileAccess), access) )
                    throw ExceptionBuilderBase.InvalidEnumArgument("access", (int)access, typeof(TdmsFileAccess));

                // Fresh options carry the class defaults (Version20, buffering disabled, Native
                // order); these matter only if the file has to be created.
                TdmsFileOptions fileOptions = new TdmsFileOptions();
                fileOptions.Access = access;
                Open(fileOptions);
            }
        }

        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="0")]
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
            MessageId="1")]
        private void Open(TdmsFileOptions fileOptions)
        {
            // If the file is already open, the call returns at once and keeps the existing handle
            // and access, even when different options were passed.
            if( _handle != null )
                return;
            if( File.Exists(_path) )
            {
                // For an existing file, only the read-only flag and the buffering setting are
                // passed on; the format and byte order options do not reach this call.
                _handle = FileOperations.OpenFile(_path, fileOptions.Access == TdmsFileAccess.Read, fileOptions.BufferingDisabled);
            }
            else
            {
                // A missing file is created only with ReadWrite access; Read access on a missing
                // file throws.
                if( fileOptions.Access == TdmsFileAccess.Read )
                    throw ExceptionBuilder.OpeningNonExistentFileForReading(_path);

                // FileInfo is used only to split off the name and extension; it does not need the
                // file to exist.
                FileInfo fi = new FileInfo(_path);
                string fileName = fi.Name;
                // The extension is stripped to give the initial group-free file name, for example
                // "run1.tdms" gives "run1"; a name without an extension stays whole.
                if( fi.Extension.Length > 0 && fileName.Contains(fi.Extension) )
                    fileName = fileName.Substring(0, fileName.IndexOf(fi.Extension, StringComparison.OrdinalIgnoreCase));

                _handle = FileOperations.CreateFile(_path, fileOptions, fileName, string.Empty, string.Empty, string.Empty);
                // The new file is saved immediately, so the state set below, with _modified false,
                // matches what has been saved.
                FileOperations.SaveFile(_handle);
            }
            _open = true;
            _modified = false;
            // Access is recorded only after a handle is obtained; an exception above leaves the
            // previous value in place.
            _access = fileOptions.Access;
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:GetChannelGroups"]/docs/*'/>
        public TdmsChannelGroupCollection GetChannelGroups()
        {
            lock(SyncLock.SyncRoot)
            {
                if( _handle == null )
                    throw ExceptionBuilder.FileNotInitialized();

                // Returns a new collection on every call, bound to this file through the internal
                // path.
                return new TdmsChannelGroupCollection(_internalPath, this);
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:GetProperties"]/docs/*'/>
        public TdmsPropertyCollection GetProperties()
        {
            lock(SyncLock.SyncRoot)
            {
                if( _handle == null )
                    throw ExceptionBuilder.FileNotInitialized();

                return new TdmsPropertyCollection(_internalPath, this);
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:AddChannelGroup(System.String)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods", MessageId="0:name")]
        public TdmsChannelGroup AddChannelGroup(string name)
        {
            lock(SyncLock.SyncRoot)
            {
                if( _handle == null )
                    throw ExceptionBuilder.FileNotInitialized();

                var channelGroup = new TdmsChannelGroup(name);
                // A freshly built group has no parent yet, so no membership check is needed before
                // attaching it.
                channelGroup.Attach(_internalPath, this);
                return channelGroup;
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:AddChannelGroup(System.String,System.String)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods", MessageId="0:name")]
        [ SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods", MessageId = "1:description")]
        public TdmsChannelGroup AddChannelGroup(string name, string description)
        {
            lock(SyncLock.SyncRoot)
            {
                if( _handle == null )
                    throw ExceptionBuilder.FileNotInitialized();

                var channelGroup = new TdmsChannelGroup(name, description);
                channelGroup.Attach(_internalPath, this);
                return channelGroup;
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:AddChannelGroup(NationalInstruments.Tdms.TdmsChannelGroup)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="0:channelGroup")]
        public void AddChannelGroup(TdmsChannelGroup channelGroup)
        {
            lock(SyncLock.SyncRoot)
            {
                if( _handle == null )
                    throw ExceptionBuilder.FileNotInitialized();
                if( channelGroup == null )
                    throw ExceptionBuilderBase.ArgumentNull("channelGroup");
                // A group that is already attached to a file, this one or another, cannot be
                // attached again.
                if( channelGroup.Parent != null)
                    throw ExceptionBuilder.ChannelGroupAlreadyMemberOfFile();

                channelGroup.Attach(_internalPath, this);
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:GetChannelGroup(System.String)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="0:name")]
        public TdmsChannelGroup GetChannelGroup(string name)
        {
            lock(SyncLock.SyncRoot)
            {
                if( _handle == null )
                    throw ExceptionBuilder.FileNotInitialized();
                if( name == null )
                    throw ExceptionBuilderBase.ArgumentNull("name");

                TdmsChannelGroup channelGroup = null;

                // Groups without a string name property are skipped. The comparison is ordinal and
                // case-sensitive, and the loop does not stop at a match, so with duplicate names
                // the last group found is returned. Null means no group matched.
                foreach( ChannelGroupHandle groupHandle in FileOperations.GetChannelGroups(_handle) )
                {
                    if( TdmsChannelHelper.ChannelGroupPropertyExists(groupHandle, NameProperty) && TdmsChannelHelper.GetChannelGroupPropertyType(groupHandle, NameProperty) == TdmsPropertyDataType.String )
                    {
                        string groupName;
                        TdmsChannelHelper.GetStringProperty(groupHandle, NameProperty, out groupName);
                        if( groupName == name)
                            channelGroup = new TdmsChannelGroup(_internalPath, this, groupHandle);
                    }
                }
                return channelGroup;
            }

        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:AddProperty(System.String,NationalInstruments.Tdms.TdmsPropertyDataType,System.Object)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="0:name")]
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="2:value")]
        public TdmsProperty AddProperty(string name, TdmsPropertyDataType dataType, object value)
        {
            lock(SyncLock.SyncRoot)
            {
                if( _handle == null )
                    throw ExceptionBuilder.FileNotInitialized();

                // The property is built from the arguments and written to this file before it is
                // returned.
                TdmsProperty tdmsProp = new TdmsProperty(name, dataType, value);
                tdmsProp.SaveToFile(_internalPath, this);
                return tdmsProp;
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:AddProperty(NationalInstruments.Tdms.TdmsProperty)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
            MessageId="0:property")]
        public void AddProperty(TdmsProperty property)
        {
            lock(SyncLock.SyncRoot)
            {
                if( _handle == null )
                    throw ExceptionBuilder.FileNotInitialized();
                if( property == null )
                    throw ExceptionBuilderBase.ArgumentNull("property");
                // A property that already has a parent is rejected rather than moved.
                if( property.Parent != null)
                    throw ExceptionBuilder.PropertyAlreadyMember();

                property.SaveToFile(_internalPath, this);
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:GetProperty(System.String)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods", MessageId="0:name")]
        public TdmsProperty GetProperty(string name)
        {
            lock(SyncLock.SyncRoot)
            {
                if( _handle == null )
                    throw ExceptionBuilder.FileNotInitialized();
                if( name == null )
                    throw ExceptionBuilderBase.ArgumentNull("name");

                // The cache is checked first and the file only on a miss; null is returned when
                // neither has the name.
                bool exist = _propertyCache.HasProperty(name);
                if( !exist )
                    exist = FileOperations.FilePropertyExists(_handle, name);
                TdmsProperty property = null;
                if( exist )
                    property = new TdmsProperty(_internalPath, this, name);
                return property;
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:Close"]/docs/*'/>
        public void Close()
        {
            lock(SyncLock.SyncRoot)
            {
                if( _handle == null )
                    throw ExceptionBuilder.FileNotInitialized();
                // Unlike Dispose, this throws when the file is already closed.
                Close(true);
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:Save"]/docs/*'/>
        public void Save()
        {
            lock(SyncLock.SyncRoot)
            {
                if( _handle == null )
                    throw ExceptionBuilder.FileNotInitialized();
                FileOperations.SaveFile(_handle);
                // Cleared only after SaveFile returns; if SaveFile throws, the flag keeps its old
                // value.
                _modified = false;
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:Delete(System.String)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="0:path")]
        public static void Delete(string path)
        {
            lock(SyncLock.SyncRoot)
            {
                if( path == null )
                    throw ExceptionBuilderBase.ArgumentNull("path");
                if( path.Length == 0 )
                    throw ExceptionBuilderBase.EmptyString("path");
                // The extension check is an exact, case-sensitive match, so "run.TDMS" is
                // rejected.
                if( System.IO.Path.GetExtension(path) != TdmsFileExtension )
                    throw ExceptionBuilder.FilePathNotTdmsFile();

                if( File.Exists(path) )
                {
                    File.Delete(path);
                    // Waits up to ten times 100 ms, about one second, for the file to disappear,
                    // then carries on whether or not it has.
                    for( int i = 0; i < 10; i++ )
                    {
                        if( File.Exists(path) )
                            Thread.Sleep(100);
                    }
                }
                // The index file is the data file's path with the suffix appended, e.g.
                // "run.tdms_index", and it is removed the same way.
                if( File.Exists(path + TdmsIndexFileSuffix) )
                {
                    File.Delete(path + TdmsIndexFileSuffix);
                    for( int j = 0; j < 10; j++ )
                    {
                        if( File.Exists(path + TdmsIndexFileSuffix) )
                            Thread.Sleep(100);
                    }
                }
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:Defragment(System.String)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="0:path")]
        public static void Defragment(string path)
        {
            lock(SyncLock.SyncRoot)
            {
                if( path == null )
                    throw ExceptionBuilderBase.ArgumentNull("path");
                if( path.Length == 0 )
                    throw ExceptionBuilderBase.EmptyString("path");

                // Only null and empty paths are checked here before the path is handed on.
                FileOperations.DefragmentFile(path);
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:ConvertFileFormat(System.String,NationalInstruments.Tdms.TdmsFileFormat)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="0:path")]
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="1:fileFormat")]
        public static void ConvertFileFormat(string path, TdmsFileFormat fileFormat)
        {
            lock(SyncLock.SyncRoot)
            {
                if( path == null )
                    throw ExceptionBuilderBase.ArgumentNull("path");
                if( path.Length == 0 )
                    throw ExceptionBuilderBase.EmptyString("path");
                // The file must exist, and the target format must be a declared member, before
                // conversion starts.
                if( !File.Exists(path) )
                    throw ExceptionBuilder.InvalidFilePath();
                if( !Enum.IsDefined(typeof(TdmsFileFormat), fileFormat) )
                    throw ExceptionBuilderBase.InvalidEnumArgument("fileFormat", (int) fileFormat, typeof(TdmsFileFormat));

                FileOperations.ConvertFileFormat(path, fileFormat);
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:ToString"]/docs/*'/>
        public override string ToString()
        {
            lock(SyncLock.SyncRoot)
            {
                // Both branches produce the same text, e.g. "TdmsFile: Path=run.tdms", since Path
                // returns _path.
                if( _handle == null )
                    return String.Format(CultureInfo.InvariantCulture, "{0}: Path={1}", this.GetType().Name, _path);
                else
                    return String.Format(CultureInfo.InvariantCulture, "{0}: Path={1}", this.GetType().Name, Path);
            }
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:HasProperty(System.String)"]/docs/*'/>
        internal bool HasProperty(string name)
        {
            // Checks the cache only and takes no lock, unlike GetProperty, which also asks the
            // file.
            return _propertyCache.HasProperty(name);
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:GetPropertyValue(System.String)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="0:propertyName")]
        private string GetPropertyValue(string propertyName)
        {
            // Has its own handle check, because holding the lock does not mean the file is open.
            if( _handle == null )
                throw ExceptionBuilder.FileNotInitialized();

            string returnString = String.Empty;
            // A name that is found in the cache but stored with a non-string type also yields the
            // empty string.
            if( _propertyCache.HasProperty(propertyName) && FileOperations.GetFilePropertyType(_handle, propertyName) == TdmsPropertyDataType.String )
                FileOperations.GetFileProperty(_handle, propertyName, out returnString);
            return returnString;
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:SetPropertyValue(System.String,System.String)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="0:value")]
        [ SuppressMessage("Microsoft.Design",        "CA1062:ValidateArgumentsOfPublicMethods",
                    MessageId="1:propertyName")]
        private void SetPropertyValue(string value, string propertyName)
        {
            if( _handle == null )
                throw ExceptionBuilder.FileNotInitialized();
                
            // Null is refused, but an empty string is written like any other value.
            if( value == null )
                throw ExceptionBuilderBase.ArgumentNull("value");
                
            FileOperations.SetFileProperty(_handle, propertyName, value);
            // Every file-level string property write ends here, so with AutoSave on, each setter
            // call triggers a Save.
            AutoSaveIfEnabled();
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:AutoSaveIfEnabled"]/docs/*'/>
        internal void AutoSaveIfEnabled()
        {
            // Reads the AutoSave flag at the moment of the write.
            SaveOrMarkModified(_autoSave);
        }

        /// <include file='Doc/TdmsFile.xml' path='TdmsFile/Class[@name="TdmsFile"]/members/member[@name="M:SaveOrMarkModified(System.Boolean)"]/docs/*'/>
        internal void SaveOrMarkModified(bool autoSave)
        {
            // With autoSave true, Save clears _modified; otherwise the change is only flagged. The
            // argument passed in, not _autoSave, decides which path is taken.
            if( autoSave )
                Save();
            else
                _modified = true;
        }  
        #region ITdmsContainerObject Members

        string ITdmsContainerObject.Description
        {
            // Explicit interface members forward to the public ones, so they lock and throw in the
            // same way.
            get { return Description; }
        }

        TdmsPropertyCollection ITdmsContainerObject.GetProperties()
        {
            return GetProperties();
        }

        /// <summary>
        /// The children of a file are its channel groups, fetched fresh through GetChannelGroups.
        /// </summary>
        IEnumerable<ITdmsContainerObject> ITdmsContainerObject.GetChildren()
        {
            return GetChannelGroups();
        }

        #endregion

        #region ITdmsObject Members

        string ITdmsObject.Name
        {
            // The name stored as a file-level property, empty when not set, not the file's name on
            // disk.
            get { return Name; }
        }

        ITdmsContainerObject ITdmsObject.Parent
        {
            // A file is the root of the object tree, so it has no parent.
            get { return null; }
        }
#endregion
    }
}
