using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using NationalInstruments.Restricted;
using NationalInstruments.Tdms.Internal;

namespace NationalInstruments.Tdms
{
    /// <summary>
    /// Represents a group of channels in the TDMS specification.
    /// </summary>
    /// <category>Data</category>
    /// <visibility02>True</visibility02>
    public sealed class TdmsChannelGroup : ITdmsContainerObject, IDisposable
    {
        /// <summary>
        /// The TDMS property name for the name of the channel group.
        /// </summary>
        private const string channelGroupName = "name";

        /// <summary>
        /// The TDMS property name for the description of the channel group.
        /// </summary>
        private const string channelGroupDescription = "description";

        /// <summary>
        /// The TDMS property name for the layout of the waveform data.
        /// </summary>
        private const string waveformLayout = "wf_xvalues";

        /// <summary>
        /// The TDMS property name for the start time of the waveform.
        /// </summary>
        private const string waveformStartTimeName = "wf_start_time";

        /// <summary>
        /// The TDMS property name for the time offset of the waveform.
        /// </summary>
        private const string waveformOffsetName = "wf_start_offset";

        /// <summary>
        /// The TDMS property name for the sample interval of the waveform.
        /// </summary>
        private const string waveformIncrementName = "wf_increment";

        /// <summary>
        /// The TDMS property name for the sample count of the waveform.
        /// </summary>
        private const string waveformSampleCountName = "wf_samples";

        /// <summary>
        /// The TDMS property name for the axis name of the timing data.
        /// </summary>
        private const string waveformTimingAxisName = "wf_xname";

        /// <summary>
        /// The TDMS property name for the unit string of the waveform samples.
        /// </summary>
        private const string waveformSampleUnitString = "wf_xunit_string";

        /// <summary>
        /// The TDMS property name for the waveform timing type.
        /// </summary>
        private const string waveformTimingType = "wf_time_pref";

        /// <summary>
        /// The TDMS property name for the digital signal number.
        /// </summary>
        private const string waveformDigitalSignal = "NI_DigitalLine";

        /// <summary>
        /// The TDMS property name for the bits of digital signals to store per 32-bit unsigned integer.
        /// </summary>
        private const string waveformDigitalCompression = "NI_DigitalCompression";

        /// <summary>
        /// The TDMS property name for the name of the channel in a waveform.
        /// </summary>
        private const string waveformChannelName = "NI_ChannelName";

        /// <summary>
        /// The string for the seconds unit.
        /// </summary>
        private const string unitStringSeconds = "s";

        /// <summary>
        /// The default value for the name of the channel group.
        /// </summary>
        private const string defaultChannelGroupName = "";

        /// <summary>
        /// The default value for the description of the channel group.
        /// </summary>
        private const string defaultChannelGroupDescription = "";

        /// <summary>
        /// The default value for the timing axis name.
        /// </summary>
        private const string defaultWaveformTimingAxisName = "";

        /// <summary>
        /// The default value for the layout of the waveform data.
        /// </summary>
        private const TdmsWaveformLayout defaultWaveformLayout = TdmsWaveformLayout.NoTimeChannel;

        /// <summary>
        /// The minimum number of bytes to write per iteration of a digital waveform compressed data.
        /// </summary>
        private const long digitalWaveformCompressedWriteAmount = 2000000000;

        /// <summary>
        /// The InternalName of the group.
        /// </summary>
        private string internalChannelGroupName;

        /// <summary>
        /// The InternalDescription of the group.
        /// </summary>
        private string internalChannelGroupDescription;

        /// <summary>
        /// The handle to the channel group.
        /// </summary>
        private ChannelGroupHandle channelGroupHandle;

        /// <summary>
        /// The TDMS file to which the channel group belongs.
        /// </summary>
        private TdmsFile fileParent;

        /// <summary>
        /// The cache of properties of the channel group.
        /// </summary>
        private PropertyCache cache;

        /// <summary>
        /// True if the state of cached TDMS properties are known to be valid.
        /// </summary>
        private bool isCachedPropertyStateValid;

        /// <summary>
        /// Caches the waveform layout of the channel group to avoid repeated queries to the TDMS file.
        /// </summary>
        private TdmsWaveformLayout cachedWaveformLayout;

        /// <summary>
        /// True if this object has been disposed.
        /// </summary>
        private bool disposed;

        /// <summary>
        /// The path to the TDMS file containing the group.
        /// </summary>
        private string filePath = string.Empty;

        // STANDARD CONSTRUCTORS
        #region Standard Constructors
        /// <summary>
        /// Constructs a new object that represents a group of channels.
        /// </summary>
        /// <param name="name">The name of the channel group.</param>
        /// <category>Constructors</category>
        /// <forInteractive>N</forInteractive>
        public TdmsChannelGroup(string name)
            : this(name, defaultChannelGroupDescription)
        {
        }

        /// <summary>
        /// Constructs a new object that represents a group of channels.
        /// </summary>
        /// <param name="name">The name of the channel group.</param>
        /// <param name="description">The description of the group.</param>
        /// <category>Constructors</category>
        /// <forInteractive>N</forInteractive>
        public TdmsChannelGroup(string name, string description)
        {
            lock (SyncLock.SyncRoot)
            {
                // The licenser is created for its construction alone, before any argument is
                // checked.
                new TdmsLicenser();

                if (name == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("name");
                }

                // An empty name is rejected, while an empty description is accepted.
                if (name.Length == 0)
                {
                    throw ExceptionBuilderBase.EmptyString("name");
                }

                if (description == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("description");
                }

                internalChannelGroupName = name;
                internalChannelGroupDescription = description;
                // A group built this way has no handle until Attach runs. Until then, only Name,
                // Description and ToString work, and most members throw.
                cache = new PropertyCache(this);
            }
        }
        #endregion

        // CONSTRUCTORS FOR INTERNAL USE
        #region Constructors for Internal Use
        /// <summary>
        /// Indirectly constructs a new object that represents a group of channels in the specified TDMS file.
        /// Construction of channel groups is limited to within the library.
        /// </summary>
        /// <param name="parentFilePath">The path to the TDMS file containing the group.</param>
        /// <param name="parentFile">The TDMS file reader/writer containing the group.</param>
        /// <param name="handle">The handle to the TDMS channel group.</param>
        internal TdmsChannelGroup(string parentFilePath, TdmsFile parentFile, ChannelGroupHandle handle)
        {
            // This constructor assumes that the channel group already exists in the TDMS file.
            this.filePath = parentFilePath;
            this.fileParent = parentFile;
            this.channelGroupHandle = handle;
            this.cache = new PropertyCache(this);
            // The name and description are read only when stored as strings. Otherwise the fields
            // stay null.
            if (this.cache.HasProperty(channelGroupName) && TdmsChannelHelper.GetChannelGroupPropertyType(this.channelGroupHandle, channelGroupName) == TdmsPropertyDataType.String)
            {
                TdmsChannelHelper.GetStringProperty(this.channelGroupHandle, channelGroupName, out this.internalChannelGroupName);
            }

            if (this.cache.HasProperty(channelGroupDescription) && TdmsChannelHelper.GetChannelGroupPropertyType(this.channelGroupHandle, channelGroupDescription) == TdmsPropertyDataType.String)
            {
                TdmsChannelHelper.GetStringProperty(this.channelGroupHandle, channelGroupDescription, out this.internalChannelGroupDescription);
            }
        }
        #endregion

        /// <summary>
        /// Attaches a disconnected channel group to a loaded TDMS file.
        /// </summary>
        /// <param name="parentFilePath">The parent TDMS file path containing this channel group.</param>
        /// <param name="parentFile">The parent TDMS file containing this channel group.</param>
        internal void Attach(string parentFilePath, TdmsFile parentFile)
        {
            if (this.disposed)
            {
                throw ExceptionBuilder.ChannelGroupDisposed();
            }

            // A group can be attached only once. A second attach would create a duplicate group in
            // the file.
            if (this.channelGroupHandle != null)
            {
                throw ExceptionBuilder.ChannelGroupAlreadyMemberOfFile();
            }

            this.filePath = parentFilePath;
            this.fileParent = parentFile;
            // The group is created in the file with the name and description collected while it
            // was detached.
            this.channelGroupHandle = FileOperations.AddChannelGroup(this.fileParent.Handle, this.internalChannelGroupName, this.internalChannelGroupDescription);

            // Save the file, if auto save is enabled, now that the channel group has just been constructed.
            this.fileParent.AutoSaveIfEnabled();

            // The name and description were just written, so they are marked as loaded without
            // reading the file again.
            this.cache.MarkLoaded(channelGroupName);
            this.cache.MarkLoaded(channelGroupDescription);
        }

        /// <summary>
        /// Retrieves a collection of all the properties of the channel group.
        /// </summary>
        /// <returns>The collection of properties of the group.</returns>
        /// <category>Methods</category>
        /// <forInteractive>N</forInteractive>
        public TdmsPropertyCollection GetProperties()
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                return new TdmsPropertyCollection(this.filePath, this);
            }
        }

        /// <summary>
        /// Retrieves a collection of all the channels in the channel group.
        /// </summary>
        /// <returns>The collection of channels in the group.</returns>
        /// <category>Methods</category>
        /// <overloadSummary>Retrieves a collection of all the channels in the channel group.</overloadSummary>
        /// <forInteractive>N</forInteractive>
        public TdmsChannelCollection GetChannels()
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                return new TdmsChannelCollection(this.filePath, this);
            }
        }

        /// <summary>
        /// Adds a channel to the channel group.
        /// </summary>
        /// <param name="name">The name of the channel.</param>
        /// <param name="dataType">The data type of the channel.</param>
        /// <returns>The added channel.</returns>
        /// <category>Methods</category>
        /// <overloadSummary>Adds a channel to the channel group.</overloadSummary>
        /// <forInteractive>N</forInteractive>
        public TdmsChannel AddChannel(string name, TdmsDataType dataType)
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                TdmsChannel channel = new TdmsChannel(name, dataType);
                channel.AttachToGroup(this.filePath, this);

                return channel;
            }
        }

        /// <summary>
        /// Adds a channel to the channel group.
        /// </summary>
        /// <param name="name">The name of the channel.</param>
        /// <param name="dataType">The data type of the channel.</param>
        /// <param name="description">The description of the channel.</param>
        /// <returns>The added channel.</returns>
        /// <category>Methods</category>
        /// <overloadSummary>Adds a channel to the channel group.</overloadSummary>
        /// <forInteractive>N</forInteractive>
        public TdmsChannel AddChannel(string name, TdmsDataType dataType, string description)
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                TdmsChannel channel = new TdmsChannel(name, dataType, description);
                channel.AttachToGroup(this.filePath, this);

                return channel;
            }
        }

        /// <summary>
        /// Adds a channel to the channel group.
        /// </summary>
        /// <param name="name">The name of the channel.</param>
        /// <param name="dataType">The data type of the channel.</param>
        /// <param name="description">The description of the channel.</param>
        /// <param name="unitString">The unit string of the channel.</param>
        /// <returns>The added channel.</returns>
        /// <category>Methods</category>
        /// <overloadSummary>Adds a channel to the channel group.</overloadSummary>
        /// <forInteractive>N</forInteractive>
        public TdmsChannel AddChannel(string name, TdmsDataType dataType, string description, string unitString)
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                TdmsChannel channel = new TdmsChannel(name, dataType, description, unitString);
                channel.AttachToGroup(this.filePath, this);

                return channel;
            }
        }

        /// <summary>
        /// Adds a channel to this channel group.
        /// </summary>
        /// <param name="channel">The channel to add to this channel group.</param>
        public void AddChannel(TdmsChannel channel)
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                if (channel == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("channel");
                }

                // A channel that already belongs to a group cannot be added here.
                if (channel.Parent != null)
                {
                    throw ExceptionBuilder.ChannelAlreadyMemberOfChannelGroup();
                }

                channel.AttachToGroup(this.filePath, this);
            }
        }

        /// <summary>
        /// Retrieves the channel with the specified name.
        /// </summary>
        /// <param name="name">The name of the channel.</param>
        /// <returns>The channel with the given name.</returns>
        /// <category>Methods</category>
        /// <overloadSummary>Retrieves the channel with the specified name.</overloadSummary>
        /// <forInteractive>N</forInteractive>
        public TdmsChannel GetChannel(string name)
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                if (name == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("name");
                }

                TdmsChannel channel = null;
                // Every channel is scanned, and the last one whose name matches wins. A name with
                // no match returns null.
                foreach (ChannelHandle channelHandle in TdmsChannelHelper.GetChannels(this.channelGroupHandle))
                {
                    string foundChannelName;
                    // Channels whose name property is missing or not a string are skipped.
                    if (TdmsDataAccessor.ChannelPropertyExists(channelHandle, channelGroupName) && TdmsDataAccessor.GetChannelPropertyType(channelHandle, channelGroupName) == TdmsPropertyDataType.String)
                    {
                        TdmsDataAccessor.GetChannelProperty(channelHandle, channelGroupName, out foundChannelName);
                        if (foundChannelName == name)
                        {
                            channel = new TdmsChannel(this.filePath, this, channelHandle);
                        }
                    }
                }

                return channel;
            }
        }

        /// <summary>
        /// Adds a property with the specified name, type and value.
        /// </summary>
        /// <param name="name">The name of the property.</param>
        /// <param name="dataType">The data type of the property.</param>
        /// <param name="value">The value of the property.</param>
        /// <returns>The added property.</returns>
        /// <category>Methods</category>
        /// <overloadSummary>Adds a property with the specified name, type and value.</overloadSummary>
        /// <forInteractive>N</forInteractive>
        public TdmsProperty AddProperty(string name, TdmsPropertyDataType dataType, object value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                TdmsProperty property = new TdmsProperty(name, dataType, value);
                property.SaveToChannelGroup(this.filePath, this);

                return property;
            }
        }

        /// <summary>
        /// Adds a property to this channel group.
        /// </summary>
        /// <param name="property">The property to add to this channel group.</param>
        public void AddProperty(TdmsProperty property)
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                if (property == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("property");
                }

                // A property that already belongs to an object cannot be added again.
                if (property.Parent != null)
                {
                    throw ExceptionBuilder.PropertyAlreadyMember();
                }

                property.SaveToChannelGroup(this.filePath, this);
            }
        }

        /// <summary>
        /// Retrieves the property with the specified name.
        /// </summary>
        /// <param name="name">The name of the property.</param>
        /// <returns>The property with the given name.</returns>
        /// <category>Methods</category>
        /// <overloadSummary>Retrieves the property with the specified name.</overloadSummary>
        /// <forInteractive>N</forInteractive>
        public TdmsProperty GetProperty(string name)
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                if (name == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("name");
                }

                // The cache is checked first. The file is queried only for properties the cache
                // does not know.
                bool propertyExists = this.cache.HasProperty(name);
                if (!propertyExists)
                {
                    propertyExists = TdmsChannelHelper.ChannelGroupPropertyExists(this.channelGroupHandle, name);
                }

                TdmsProperty property = null;
                if (propertyExists)
                {
                    property = new TdmsProperty(this.filePath, this, name);
                }

                return property;
            }
        }

        /// <summary>
        /// Releases all resources used by this object.
        /// </summary>
        /// <category>Methods</category>
        /// <overloadSummary>Releases all resources used by this object.</overloadSummary>
        /// <forInteractive>N</forInteractive>
        public void Dispose()
        {
            // disposed is set before the handle is released, so no other member can use the group
            // after Dispose starts.
            this.disposed = true;
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Closes the TDMS handle of the channel group.
        /// </summary>
        /// <param name="disposing">If true, also releases the handle and the reference to the parent file.</param>
        private void Dispose(bool disposing)
        {
            lock (SyncLock.SyncRoot)
            {
                // The handle is closed in both cases. It is released and unlinked from the file
                // only when disposing is true.
                if (this.channelGroupHandle != null)
                {
                    // Close runs before Dispose on the handle. After disposing, channelGroupHandle
                    // is null, so a second call does nothing.
                    this.channelGroupHandle.Close();
                    if (disposing)
                    {
                        this.channelGroupHandle.Dispose();
                        this.channelGroupHandle = null;
                        this.fileParent = null;
                    }
                }
            }
        }

        // PROPERTIES
        #region Properties
        /// <summary>
        /// Indicates the path of this channel group.
        /// </summary>
        /// <value>The path to the channel group.</value>
        /// <category>Properties</category>
        /// <forInteractive>N</forInteractive>
        internal string FullName
        {
            get
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                // The path combines the file path with the name read back from the file, not with
                // the stored field.
                return TdmsDataConverter.CreateChannelGroupFullName(this.filePath, this.Name);
            }
        }

        /// <summary>
        /// Gets the InternalName of the object.
        /// </summary>
        /// <value>The InternalName of the object.</value>
        /// <category>Properties</category>
        /// <forInteractive>N</forInteractive>
        internal string InternalName
        {
            get
            {
                return this.internalChannelGroupName;
            }
        }

        /// <summary>
        /// Gets the handle of the channel group.
        /// </summary>
        /// <value>The handle of the channel group.</value>
        /// <category>Properties</category>
        /// <forInteractive>N</forInteractive>
        internal ChannelGroupHandle Handle
        {
            get
            {
                return this.channelGroupHandle;
            }
        }

        /// <summary>
        /// Saves the parent TDMS file if auto save is enabled.
        /// </summary>
        internal void FlushParentFile()
        {
            // Requires an attached group, since fileParent is null until Attach or the internal
            // constructor sets it.
            this.fileParent.AutoSaveIfEnabled();
        }

        /// <summary>
        /// Saves the parent TDMS file.
        /// </summary>
        /// <param name="save">If true, then saves the file. Otherwise, only marks the file as modified.</param>
        internal void SaveParentFile(bool save)
        {
            this.fileParent.SaveOrMarkModified(save);
        }

        /// <summary>
        /// Gets the parent of the channel group, which is always a <see cref="TdmsFile">TDMS file</see>.
        /// </summary>
        /// <value>The parent of the object.</value>
        /// <category>Properties</category>
        /// <forInteractive>Y</forInteractive>
        public TdmsFile Parent
        {
            get
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                return this.fileParent;
            }
        }

        /// <summary>
        /// Indicates the name of the channel group.
        /// </summary>
        /// <value>The name of the channel group.</value>
        /// <category>Properties</category>
        /// <forInteractive>Y</forInteractive>
        public string Name
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    return this.GetStringPropertyValue(channelGroupName);
                }
            }

            set
            {
                lock (SyncLock.SyncRoot)
                {
                    this.SetStringPropertyValue(value, channelGroupName);
                }
            }
        }

        /// <summary>
        /// Indicates the description of the channel group.
        /// </summary>
        /// <value>The description of the channel group.</value>
        /// <category>Properties</category>
        /// <forInteractive>Y</forInteractive>
        public string Description
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    return this.GetStringPropertyValue(channelGroupDescription);
                }
            }

            set
            {
                lock (SyncLock.SyncRoot)
                {
                    this.SetStringPropertyValue(value, channelGroupDescription);
                }
            }
        }

        /// <summary>
        /// Gets or sets the layout of the waveform data.
        /// </summary>
        /// <value>The layout of the waveform data.</value>
        /// <category>Properties</category>
        /// <forInteractive>Y</forInteractive>
        public TdmsWaveformLayout WaveformLayout
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    return this.GetWaveformLayout(false);
                }
            }

            set
            {
                lock (SyncLock.SyncRoot)
                {
                    if (this.disposed)
                    {
                        throw ExceptionBuilder.ChannelGroupDisposed();
                    }

                    if (this.channelGroupHandle == null)
                    {
                        throw ExceptionBuilder.ChannelGroupNotInitialized();
                    }

                    // Undefined enum values are rejected before anything is written to the file.
                    if (!Enum.IsDefined(typeof(TdmsWaveformLayout), value))
                    {
                        throw ExceptionBuilderBase.InvalidEnumArgument("value", (int)value, typeof(TdmsWaveformLayout));
                    }

                    string layoutString = TdmsDataConverter.TdmsWaveformLayoutToString(value);
                    TdmsChannelHelper.SetStringProperty(this.channelGroupHandle, waveformLayout, layoutString);
                    // The cache is filled by round-tripping through the string form, so it holds
                    // exactly what a later read from the file would return.
                    this.cachedWaveformLayout = TdmsDataConverter.StringToTdmsWaveformLayout(layoutString);

                    // Save the file, if auto save is enabled, now that the channel group layout has been changed.
                    this.fileParent.AutoSaveIfEnabled();

                    // Marking the property as loaded lets later cache lookups report it without
                    // asking the file.
                    this.cache.MarkLoaded(waveformLayout);
                }
            }
        }

        /// <summary>
        /// Gets the waveform layout allowing caching /adding of the property.
        /// </summary>
        /// <param name="cacheNewWaveformLayout">True if caching the layout.</param>
        /// <returns>The waveform layout.</returns>
        private TdmsWaveformLayout GetWaveformLayout(bool cacheNewWaveformLayout)
        {
            if (this.disposed)
            {
                throw ExceptionBuilder.ChannelGroupDisposed();
            }

            if (this.channelGroupHandle == null)
            {
                throw ExceptionBuilder.ChannelGroupNotInitialized();
            }

            // While the flag is false, the layout is read again from the file on each call. If the
            // property is absent, the cached value stays at its default, NoTimeChannel, unless the
            // setter has assigned it.
            if (!this.isCachedPropertyStateValid)
            {
                if (this.cache.HasProperty(waveformLayout))
                {
                    string waveformLayoutString;
                    TdmsChannelHelper.GetStringProperty(this.channelGroupHandle, waveformLayout, out waveformLayoutString);
                    this.cachedWaveformLayout = TdmsDataConverter.StringToTdmsWaveformLayout(waveformLayoutString);
                }
                else if (cacheNewWaveformLayout)
                {
                    string waveformLayoutString = TdmsDataConverter.TdmsWaveformLayoutToString(this.cachedWaveformLayout);
                    TdmsChannelHelper.SetStringProperty(this.channelGroupHandle, waveformLayout, waveformLayoutString);

                    // Save the file, if auto save is enabled, now that the channel group layout has been changed.
                    this.fileParent.AutoSaveIfEnabled();
                }
            }

            return this.cachedWaveformLayout;
            
        }
        #endregion

        // METHODS WITH DATA WRITING/READING
        #region Methods with Data Writing/Reading
        /// <summary>
        /// Writes data to channels associated with this channel group.
        /// </summary>
        /// <typeparam name="TData">The type of data to write to the channels.</typeparam>
        /// <param name="channels">The channels to write to.</param>
        /// <param name="data">The data to write to the channels.</param>
        /// <param name="dataLayout">The layout of the data.</param>
        /// <category>Methods</category>
        /// <overloadSummary>Writes data to channels associated with this channel group.</overloadSummary>
        /// <postcondition>After the method is called, the channels contain the new data.</postcondition>
        /// <exception cref="System.IO.IOException">System.IO.IOException is raised if an error occurs while writing data.</exception>
        /// <exception cref="NationalInstruments.Tdms.TdmsCorruptedDataException">TdmsCorruptedDataException is raised if the data is corrupted.</exception>
        /// <exception cref="NationalInstruments.Tdms.TdmsDataTypeException">TdmsDataTypeException is raised if the TData type is not a corresponding type of the channel.</exception>
        /// <exception cref="System.UnauthorizedAccessException">If data tries to be written to the TDMS file and the TDMS file is not writable, raises UnauthorizedAccessException.</exception>
        /// <forInteractive>N</forInteractive>
        public void AppendData<TData>(TdmsChannel[] channels, TData[] data, TdmsDataLayout dataLayout)
        {
            lock (SyncLock.SyncRoot)
            {
                this.AppendData<TData>(channels, data, dataLayout, TdmsSaveFile.UseGlobalAutoSaveValue);
            }
        }

        /// <summary>
        /// Writes data to channels associated with this channel group.
        /// </summary>
        /// <typeparam name="TData">The type of data to write to the channels.</typeparam>
        /// <param name="channels">The channels to write to.</param>
        /// <param name="data">The data to write to the channels.</param>
        /// <param name="dataLayout">The layout of the data.</param>
        /// <param name="saveFile">The save options for the file on disk.</param>
        /// <category>Methods</category>
        /// <overloadSummary>Writes data to channels associated with this channel group.</overloadSummary>
        /// <postcondition>After the method is called, the channels contain the new data.</postcondition>
        /// <exception cref="System.IO.IOException">System.IO.IOException is raised if an error occurs while writing data.</exception>
        /// <exception cref="NationalInstruments.Tdms.TdmsCorruptedDataException">TdmsCorruptedDataException is raised if the data is corrupted.</exception>
        /// <exception cref="NationalInstruments.Tdms.TdmsDataTypeException">TdmsDataTypeException is raised if the TData type is not a corresponding type of the channel.</exception>
        /// <exception cref="System.UnauthorizedAccessException">If data tries to be written to the TDMS file and the TDMS file is not writable, raises UnauthorizedAccessException.</exception>
        /// <exception cref="System.ArgumentException">If TdmsDataLayout is set to interleaved and TdmsFile is set to the version 1.0 format, raises ArgumentException.</exception>
        /// <exception cref="System.ArgumentException">If the TData type is string and TdmsDataLayout is interleaved, raises ArgumentException.</exception>
        /// <exception cref="System.ArgumentException">If saveFile is set to TdmsSaveFile.DoNotSaveFile or AutoSave is set to false and dataLayout is set to Interleaved, raises ArgumentException.</exception>
        public void AppendData<TData>(TdmsChannel[] channels, TData[] data, TdmsDataLayout dataLayout, TdmsSaveFile saveFile)
        {
            lock (SyncLock.SyncRoot)
            {
                Type type = typeof(TData);

                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                if (channels == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("channels");
                }

                if (data == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("data");
                }

                if (!Enum.IsDefined(typeof(TdmsDataLayout), dataLayout))
                {
                    throw ExceptionBuilderBase.InvalidEnumArgument("dataLayout", (int)dataLayout, typeof(TdmsDataLayout));
                }

                if (!Enum.IsDefined(typeof(TdmsSaveFile), saveFile))
                {
                    throw ExceptionBuilderBase.InvalidEnumArgument("saveFile", (int)saveFile, typeof(TdmsSaveFile));
                }

                // The version 1.0 file format cannot hold interleaved data.
                if (dataLayout == TdmsDataLayout.Interleaved && this.fileParent.FileFormat == TdmsFileFormat.Version10)
                {
                    throw ExceptionBuilder.WriteDataInterleaved10();
                }

                // Strings have variable length and cannot be written in interleaved form.
                if (typeof(TData) == typeof(string) && dataLayout == TdmsDataLayout.Interleaved)
                {
                    throw ExceptionBuilder.WriteStringDataInterleaved();
                }

                if (dataLayout == TdmsDataLayout.Interleaved)
                {
                    // Interleaved writes are allowed only when the file is saved on this call,
                    // either by the explicit option or by the file's auto-save setting.
                    if (saveFile == TdmsSaveFile.DoNotSaveFile || (saveFile == TdmsSaveFile.UseGlobalAutoSaveValue && !this.fileParent.AutoSave))
                    {
                        throw ExceptionBuilder.WriteDataInterleavedNoAutoSave();
                    }
                }

                // An empty channel array passes all checks, and the data is handed on with no
                // handles.
                ChannelHandle[] handles = new ChannelHandle[channels.Length];
                for (int i = 0; i < channels.Length; i++)
                {
                    // It's null if the Channel was created by the user.
                    if (channels[i].Handle == null || channels[i].Handle.IsInvalid)
                    {
                        throw ExceptionBuilder.ChannelNotInitialized();
                    }

                    if (channels[i].Parent != this)
                    {
                        throw ExceptionBuilder.ChannelNotMemberOfChannelGroup();
                    }

                    // TData must match the channel type exactly. The only exception is DateTime
                    // data, which may go into a PrecisionDateTime channel.
                    if (type != channels[i].GetDataType())
                    {
                        if (channels[i].GetDataType() != typeof(PrecisionDateTime) || type != typeof(DateTime))
                        {
                            throw ExceptionBuilder.MethodTypeDoesNotMatchChannelDataType();
                        }
                    }

                    handles[i] = channels[i].Handle;
                }

                // Every defined TdmsSaveFile value overwrites this default in the switch below.
                bool saveOnWrite = this.fileParent.AutoSave;
                switch (saveFile)
                {
                    case TdmsSaveFile.UseGlobalAutoSaveValue:
                        saveOnWrite = this.fileParent.AutoSave;
                        break;
                    case TdmsSaveFile.SaveFile:
                        saveOnWrite = true;
                        break;
                    case TdmsSaveFile.DoNotSaveFile:
                        saveOnWrite = false;
                        break;
                }

                if (type == typeof(sbyte))
                {
                    // The as-cast cannot fail here, because type equals typeof(TData) and the
                    // branch fixes that type.
                    sbyte[] int8data = data as sbyte[];
                    TdmsChannelHelper.AppendInt8Values(handles, int8data, dataLayout, saveOnWrite);
                }
                else if (type == typeof(byte))
                {
                    byte[] uint8data = data as byte[];
                    TdmsChannelHelper.AppendUInt8Values(handles, uint8data, dataLayout, saveOnWrite);
                }
                else if (type == typeof(short))
                {
                    Int16[] int16data = data as Int16[];
                    TdmsChannelHelper.AppendInt16Values(handles, int16data, dataLayout, saveOnWrite);
                }
                else if (type == typeof(ushort))
                {
                    UInt16[] uint16data = data as UInt16[];
                    TdmsChannelHelper.AppendUInt16Values(handles, uint16data, dataLayout, saveOnWrite);
                }
                else if (type == typeof(int))
                {
                    Int32[] int32data = data as Int32[];
                    TdmsChannelHelper.AppendInt32Values(handles, int32data, dataLayout, saveOnWrite);
                }
                else if (type == typeof(uint))
                {
                    UInt32[] uint32data = data as UInt32[];
                    TdmsChannelHelper.AppendUInt32Values(handles, uint32data, dataLayout, saveOnWrite);
                }
                else if (type == typeof(long))
                {
                    Int64[] int64data = data as Int64[];
                    TdmsChannelHelper.AppendInt64Values(handles, int64data, dataLayout, saveOnWrite);
                }
                else if (type == typeof(ulong))
                {
                    UInt64[] uint64data = data as UInt64[];
                    TdmsChannelHelper.AppendUInt64Values(handles, uint64data, dataLayout, saveOnWrite);
                }
                else if (type == typeof(float))
                {
                    Single[] floatdata = data as Single[];
                    TdmsChannelHelper.AppendSingleValues(handles, floatdata, dataLayout, saveOnWrite);
                }
                else if (type == typeof(double))
                {
                    Double[] doubledata = data as Double[];
                    TdmsChannelHelper.AppendDoubleValues(handles, doubledata, dataLayout, saveOnWrite);
                }
                else if (type == typeof(string))
                {
                    String[] stringdata = data as String[];
                    TdmsChannelHelper.AppendStringValues(handles, stringdata, dataLayout, saveOnWrite);
                }
                else if (type == typeof(bool))
                {
                    Boolean[] booldata = data as Boolean[];
                    TdmsChannelHelper.AppendBooleanValues(handles, booldata, dataLayout, saveOnWrite);
                }
                else if (type == typeof(DateTime))
                {
                    DateTime[] dateTimedata = data as DateTime[];
                    TdmsChannelHelper.AppendDateTimeValues(handles, dateTimedata, dataLayout, saveOnWrite);
                }
                else if (type == typeof(PrecisionDateTime))
                {
                    PrecisionDateTime[] preciseDateTimedata = data as PrecisionDateTime[];
                    TdmsChannelHelper.AppendPrecisionDateTimeValues(handles, preciseDateTimedata, dataLayout, saveOnWrite);
                }
                else
                {
                    throw ExceptionBuilder.TypedMethodDoesNotSupportDataType(type);
                }
            }
        }

        /// <summary>
        /// Writes an analog waveform to a channel associated with this channel group.
        /// </summary>
        /// <typeparam name="TData">The data type of the waveform.</typeparam>
        /// <param name="channel">The channel of the data to write to.</param>
        /// <param name="waveform">The waveform to write to the channel.</param>
        public void AppendAnalogWaveform<TData>(TdmsChannel channel, AnalogWaveform<TData> waveform)
        {
            lock (SyncLock.SyncRoot)
            {
                TdmsAnalogWaveformWriteOptions waveformWriteOptions = new TdmsAnalogWaveformWriteOptions();
                this.AppendAnalogWaveform(channel, waveform, waveformWriteOptions);
            }
        }

        /// <summary>
        /// Writes an analog waveform to a channel associated with this channel group.
        /// </summary>
        /// <typeparam name="TData">The data type of the waveform.</typeparam>
        /// <param name="channel">The channel of the data to write to.</param>
        /// <param name="waveform">The waveform to write to the channel.</param>
        /// <param name="waveformWriteOptions">The write options for the analog waveform.</param>
        public void AppendAnalogWaveform<TData>(TdmsChannel channel, AnalogWaveform<TData> waveform, TdmsAnalogWaveformWriteOptions waveformWriteOptions)
        {
            lock (SyncLock.SyncRoot)
            {
                if (channel == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("channel");
                }

                if (waveform == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("waveform");
                }

                if (waveformWriteOptions == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("waveformWriteOptions");
                }

                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                // A single waveform goes through the same multi-channel path, using one-element
                // arrays.
                TdmsChannel[] channels = new TdmsChannel[] { channel };
                AnalogWaveform<TData>[] waveforms = new AnalogWaveform<TData>[] { waveform };
                this.DoWriteAnalogWaveforms(channels, waveforms, waveformWriteOptions);
            }
        }

        /// <summary>
        /// Writes a digital waveform to a channel associated with this channel group.
        /// </summary>
        /// <param name="channel">The TDMS channel of the data to write to.</param>
        /// <param name="waveform">The waveform to write to the channel.</param>
        public void AppendDigitalWaveform(TdmsChannel channel, DigitalWaveform waveform)
        {
            lock (SyncLock.SyncRoot)
            {
                this.AppendDigitalWaveform(channel, waveform, TdmsSaveFile.UseGlobalAutoSaveValue);
            }
        }

        /// <summary>
        /// Writes a digital waveform to a channel associated with this channel group.
        /// </summary>
        /// <param name="channel">The TDMS channel of the data to write to.</param>
        /// <param name="waveform">The waveform to write to the channel.</param>
        /// <param name="saveFile">The save options for the file on disk.</param>
        public void AppendDigitalWaveform(TdmsChannel channel, DigitalWaveform waveform, TdmsSaveFile saveFile)
        {
            lock (SyncLock.SyncRoot)
            {
                if (channel == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("channel");
                }

                if (waveform == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("waveform");
                }

                if (!Enum.IsDefined(typeof(TdmsSaveFile), saveFile))
                {
                    throw ExceptionBuilderBase.InvalidEnumArgument("saveFile", (int)saveFile, typeof(TdmsSaveFile));
                }

                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                this.DoWriteDigitalWaveform(channel, waveform, saveFile);
            }
        }

        /// <summary>
        /// Writes analog waveforms to channels associated with this channel group.
        /// </summary>
        /// <typeparam name="TData">The data type of the waveforms.</typeparam>
        /// <param name="channels">The channels of the data to write to.</param>
        /// <param name="waveforms">The waveforms to write to the channels.</param>
        public void AppendAnalogWaveforms<TData>(TdmsChannel[] channels, AnalogWaveform<TData>[] waveforms)
        {
            lock (SyncLock.SyncRoot)
            {
                if (channels == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("channels");
                }

                if (waveforms == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("waveforms");
                }

                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                if (channels.Length != waveforms.Length)
                {
                    throw ExceptionBuilder.MismatchedArrays();
                }

                TdmsAnalogWaveformWriteOptions waveformWriteOptions = new TdmsAnalogWaveformWriteOptions();

                // The combined write path needs at least one waveform and equal sample counts.
                // Otherwise each waveform is written separately with the default options.
                if (waveforms.Length > 0 && this.AreEquivalentWaveforms(waveforms, null))
                {
                    this.DoWriteAnalogWaveforms(channels, waveforms, waveformWriteOptions);
                }
                else
                {
                    // Default options can be reused here because nothing is being changed.
                    for (int i = 0; i < channels.Length; ++i)
                    {
                        this.AppendAnalogWaveform(channels[i], waveforms[i], waveformWriteOptions);
                    }
                }
            }
        }

        /// <summary>
        /// Writes analog waveforms to channels associated with this channel group.
        /// </summary>
        /// <typeparam name="TData">The data type of the waveforms.</typeparam>
        /// <param name="channels">The channels of the data to write to.</param>
        /// <param name="waveforms">The waveforms to write to the channels.</param>
        /// <param name="waveformWriteOptions">The write options for the analog waveform.</param>
        public void AppendAnalogWaveforms<TData>(TdmsChannel[] channels, AnalogWaveform<TData>[] waveforms, TdmsAnalogWaveformWriteOptions[] waveformWriteOptions)
        {
            lock (SyncLock.SyncRoot)
            {
                if (channels == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("channels");
                }

                if (waveforms == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("waveforms");
                }

                if (waveformWriteOptions == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("waveformWriteOptions");
                }

                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                if ((channels.Length != waveforms.Length) || (waveforms.Length != waveformWriteOptions.Length))
                {
                    throw ExceptionBuilder.MismatchedArrays();
                }

                bool canWriteAllWaveformsAtOnce = false;
                // With empty arrays, nothing is written at all, because the loop below also does
                // nothing.
                if (waveformWriteOptions.Length > 0)
                {
                    canWriteAllWaveformsAtOnce = this.AreEquivalentWaveforms<TData>(waveforms, waveformWriteOptions);
                }

                if (canWriteAllWaveformsAtOnce)
                {
                    // On the combined path, the first element's options stand for all of them. The
                    // equivalence check guarantees that SaveFile and WriteScaledData match.
                    this.DoWriteAnalogWaveforms(channels, waveforms, waveformWriteOptions[0]);
                }
                else
                {
                    for (int i = 0; i < channels.Length; ++i)
                    {
                        this.AppendAnalogWaveform(channels[i], waveforms[i], waveformWriteOptions[i]);
                    }
                }
            }
        }

        /// <summary>
        /// Writes a digital waveform to channels associated with this channel group.
        /// </summary>
        /// <param name="channels">The TDMS channels of the data to write to.</param>
        /// <param name="waveforms">The waveforms to write to the channels.</param>
        public void AppendDigitalWaveforms(TdmsChannel[] channels, DigitalWaveform[] waveforms)
        {
            lock (SyncLock.SyncRoot)
            {
                this.AppendDigitalWaveforms(channels, waveforms, TdmsSaveFile.UseGlobalAutoSaveValue);
            }
        }

        /// <summary>
        /// Writes a digital waveform to channels associated with this channel group.
        /// </summary>
        /// <param name="channels">The TDMS channels of the data to write to.</param>
        /// <param name="waveforms">The waveforms to write to the channels.</param>
        /// <param name="saveFile">The save options for the file on disk.</param>
        public void AppendDigitalWaveforms(TdmsChannel[] channels, DigitalWaveform[] waveforms, TdmsSaveFile saveFile)
        {
            lock (SyncLock.SyncRoot)
            {
                if (channels == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("channels");
                }

                if (waveforms == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("waveforms");
                }

                if (!Enum.IsDefined(typeof(TdmsSaveFile), saveFile))
                {
                    throw ExceptionBuilderBase.InvalidEnumArgument("saveFile", (int)saveFile, typeof(TdmsSaveFile));
                }

                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                if (channels.Length != waveforms.Length)
                {
                    throw ExceptionBuilder.MismatchedArrays();
                }

                // Digital waveforms are always written one at a time, and each call applies its
                // own save option.
                for (int i = 0; i < channels.Length; ++i)
                {
                    this.AppendDigitalWaveform(channels[i], waveforms[i], saveFile);
                }
            }
        }

        /// <summary>
        /// Checks if an array of waveforms have identical properties other than the data.
        /// </summary>
        /// <param name="waveforms">The waveforms to compare.</param>
        /// <param name="waveformWriteOptions">The write options for the analog waveform.</param>
        /// <returns>True if all of the waveforms have the same properties.</returns>
        private bool AreEquivalentWaveforms<TData>(AnalogWaveform<TData>[] waveforms, TdmsAnalogWaveformWriteOptions[] waveformWriteOptions)
        {
            bool canWriteAllWaveformsAtOnce = true;

            // If the write options are not null, check that all the waveform properties are the same.
            if (waveformWriteOptions != null && waveformWriteOptions.Length > 0)
            {
                // Every waveform is compared with the first one. Sample count, save option and
                // scaled flag must all match for a single combined write.
                int sampleCount = waveforms[0].SampleCount;
                TdmsSaveFile saveFile = waveformWriteOptions[0].SaveFile;
                bool writeScaledData = waveformWriteOptions[0].WriteScaledData;

                for (int i = 1; i < waveforms.Length; ++i)
                {
                    if (waveforms[i].SampleCount != sampleCount ||
                        waveformWriteOptions[i].SaveFile != saveFile ||
                        waveformWriteOptions[i].WriteScaledData != writeScaledData)
                    {
                        canWriteAllWaveformsAtOnce = false;
                        break;
                    }
                }
            }
            else
            {
                // If the write options are null or empty, check the waveform properties are the same.
                int sampleCount = waveforms[0].SampleCount;

                for (int i = 1; i < waveforms.Length; ++i)
                {
                    if (waveforms[i].SampleCount != sampleCount)
                    {
                        canWriteAllWaveformsAtOnce = false;
                        break;
                    }
                }
            }

            return canWriteAllWaveformsAtOnce;
        }

        /// <summary>
        /// Appends analog waveforms to channels of the channel group (actually does the operation).
        /// </summary>
        /// <typeparam name="TData">The data type of the waveforms.</typeparam>
        /// <param name="channels">The channels of the data to write to.</param>
        /// <param name="waveforms">The waveforms to write to the channels.</param>
        /// <param name="waveformWriteOptions">The write options for the analog waveforms.</param>
        private void DoWriteAnalogWaveforms<TData>(
            TdmsChannel[] channels, 
            AnalogWaveform<TData>[] waveforms, 
            TdmsAnalogWaveformWriteOptions waveformWriteOptions)
        {
            // This default is overwritten by every defined TdmsSaveFile value. The switch maps the
            // per-call option to a single yes/no.
            bool saveOnWrite = this.fileParent.AutoSave;
            switch (waveformWriteOptions.SaveFile)
            {
                case TdmsSaveFile.UseGlobalAutoSaveValue:
                    saveOnWrite = this.fileParent.AutoSave;
                    break;
                case TdmsSaveFile.SaveFile:
                    saveOnWrite = true;
                    break;
                case TdmsSaveFile.DoNotSaveFile:
                    saveOnWrite = false;
                    break;
            }

            // If saving is to be performed on write, then just save one time for this call.
            if (saveOnWrite)
            {
                FileOperations.SaveFile(this.fileParent.Handle);
            }

            // Check that data type was valid and then channels belong to this channel group.
            for (int i = 0; i < channels.Length; ++i)
            {
                // Raw writes need the channel type to equal TData. Scaled writes need double
                // channels, whatever TData is.
                if (!waveformWriteOptions.WriteScaledData && channels[i].GetDataType() != typeof(TData))
                {
                    throw ExceptionBuilder.MethodTypeDoesNotMatchChannelDataType();
                }

                if (waveformWriteOptions.WriteScaledData && channels[i].GetDataType() != typeof(double))
                {
                    throw ExceptionBuilder.ChannelDataTypeMustBeDoubleForScaledData();
                }

                // Every channel is checked before any name, layout or sample data is written, so a
                // wrong channel leaves the file unchanged.
                if (!this.DoesChannelMatchChannelGroup(channels[i]))
                {
                    throw ExceptionBuilder.ChannelNotMemberOfChannelGroup();
                }
            }

            // Grab file waveform layout (which has to be set to write new waveforms, creating the property if it does not exist).
            TdmsWaveformLayout fileLayout = this.GetWaveformLayout(true);

            // Get the channels of this channel group for convenience.
            TdmsChannelCollection channelGroupChannels = null;
            int indexOfChannel = 0;
            // The group's channel list and the first channel's position are needed only for the
            // single-channel paired write, which looks up the neighbouring timing channel.
            if (fileLayout == TdmsWaveformLayout.PairedTimeAndSampleChannels)
            {
                channelGroupChannels = this.GetChannels();
                indexOfChannel = channelGroupChannels.IndexOf(channels[0]);
            }

            // Write the channel names.
            for (int i = 0; i < channels.Length; i++)
            {
                // An empty waveform channel name is not written, so any earlier NI_ChannelName
                // value on the channel is kept.
                if (waveforms[i].ChannelName.Length != 0)
                {
                    TdmsDataAccessor.SetChannelProperty(channels[i].Handle, waveformChannelName, waveforms[i].ChannelName);
                }
            }

            // Perform the write operation.
            switch (fileLayout)
            {
                case TdmsWaveformLayout.NoTimeChannel:
                    if (channels.Length == 1)
                    {
                        DoWriteSingleAnalogWaveformWithNoTimeChannel(channels[0], waveforms[0], waveformWriteOptions);
                    }
                    else
                    {
                        DoWriteMultipleAnalogWaveformsWithNoTimeChannel(channels, waveforms, waveformWriteOptions);
                    }

                    break;

                // Single-time-channel layout can be read but not written.
                case TdmsWaveformLayout.SingleTimeChannel:
                    throw ExceptionBuilder.WritingSingleWaveformNotSupported();

                case TdmsWaveformLayout.PairedTimeAndSampleChannels:
                    if (channels.Length == 1)
                    {
                        DoWriteSingleAnalogWaveformWithPairedTimingChannels(channelGroupChannels, indexOfChannel, waveforms[0], waveformWriteOptions);
                    }
                    else
                    {
                        DoWriteMultipleAnalogWaveformsWithPairedTimingChannels(channels, waveforms, waveformWriteOptions);
                    }

                    break;
            }

            // Set that the file waveform layout has been cached.
            this.isCachedPropertyStateValid = true;

            // Save the TDMS file after all writing is complete.
            this.fileParent.SaveOrMarkModified(saveOnWrite);
        }

        /// <summary>
        /// Writes a digital waveform to a channel associated with a channel group (actually does the operation).
        /// </summary>
        /// <param name="channel">The TDMS channel of the data to write to.</param>
        /// <param name="waveform">The waveform to write to the channel.</param>
        /// <param name="saveFile">The save options for the file on disk.</param>
        private void DoWriteDigitalWaveform(TdmsChannel channel, DigitalWaveform waveform, TdmsSaveFile saveFile)
        {
            bool saveOnWrite = this.fileParent.AutoSave;
            switch (saveFile)
            {
                case TdmsSaveFile.UseGlobalAutoSaveValue:
                    saveOnWrite = this.fileParent.AutoSave;
                    break;
                case TdmsSaveFile.SaveFile:
                    saveOnWrite = true;
                    break;
                case TdmsSaveFile.DoNotSaveFile:
                    saveOnWrite = false;
                    break;
            }

            // If saving is to be performed on write, then just save one time for this call.
            if (saveOnWrite)
            {
                FileOperations.SaveFile(this.fileParent.Handle);
            }

            // Check that data type is bytes and then channels belong to this channel group.
            if (channel.GetDataType() != typeof(byte))
            {
                throw ExceptionBuilder.MethodTypeDoesNotMatchChannelDataType();
            }

            if (!this.DoesChannelMatchChannelGroup(channel))
            {
                throw ExceptionBuilder.ChannelNotMemberOfChannelGroup();
            }

            TdmsWaveformLayout fileLayout = this.GetWaveformLayout(true);

            switch (fileLayout)
            {
                case TdmsWaveformLayout.NoTimeChannel:
                    this.DoWriteSingleDigitalWaveform(channel, waveform, saveFile);
                    break;

                case TdmsWaveformLayout.SingleTimeChannel:
                    throw ExceptionBuilder.WritingSingleWaveformNotSupported();

                // Digital waveforms can be written only in the no-time-channel layout. Both timed
                // layouts throw here, after the optional save but before any data is written.
                case TdmsWaveformLayout.PairedTimeAndSampleChannels:
                    throw ExceptionBuilder.WritingMultipleDigitalWaveformNotSupported();
            }

            // Set that the file waveform layout has been cached.
            this.isCachedPropertyStateValid = true;

            // Save the TDMS file after all writing is complete.
            this.fileParent.SaveOrMarkModified(saveOnWrite);
        }

        /// <summary>
        /// Performs writing a single analog waveform with no time channels (actually does the operation).
        /// </summary>
        /// <typeparam name="TData">The data type of the waveform.</typeparam>
        /// <param name="channel">The channel of the data to write to.</param>
        /// <param name="waveform">The waveform to write to the channel.</param>
        /// <param name="waveformWriteOptions">The write options for the analog waveform.</param>
        private static void DoWriteSingleAnalogWaveformWithNoTimeChannel<TData>(TdmsChannel channel, AnalogWaveform<TData> waveform, TdmsAnalogWaveformWriteOptions waveformWriteOptions)
        {
            // Can't write a waveform with irregular timing in NoTimingChannels layout.
            if ((waveform.IsPrecisionTimingInitialized && waveform.PrecisionTiming.SampleIntervalMode == WaveformSampleIntervalMode.Irregular) ||
                (!waveform.IsPrecisionTimingInitialized && waveform.Timing.SampleIntervalMode == WaveformSampleIntervalMode.Irregular))
            {
                throw ExceptionBuilder.WaveformDoesNotMatchWaveformLayout(channel.Name);
            }

            // Write the data to the channel first.
            if (waveformWriteOptions.WriteScaledData && channel.GetDataType() == typeof(double))
            {
                double[] scaledData = waveform.GetScaledData();
                channel.AppendData<double>(scaledData, waveformWriteOptions.SaveFile);
            }
            else
            {
                TData[] rawData = waveform.GetRawData();
                channel.AppendData<TData>(rawData, waveformWriteOptions.SaveFile);
            }

            // Set the timing properties for the channel after writing is successful.
            DoSetTimingPropertiesForExistingChannel(channel, waveform);
        }

        /// <summary>
        /// Performs writing multiple analog waveforms with no time channels (actually does the operation).
        /// </summary>
        /// <typeparam name="TData">The data type of the waveform.</typeparam>
        /// <param name="channels">The channels of the data to write to.</param>
        /// <param name="waveforms">The waveforms to write to the channels.</param>
        /// <param name="waveformWriteOptions">The write options for the analog waveforms.</param>
        private void DoWriteMultipleAnalogWaveformsWithNoTimeChannel<TData>(
            TdmsChannel[] channels, 
            AnalogWaveform<TData>[] waveforms,
            TdmsAnalogWaveformWriteOptions waveformWriteOptions)
        {
            // Can't write a waveform with irregular timing in NoTimingChannels layout.
            for (int i = 0; i < channels.Length; ++i)
            {
                AnalogWaveform<TData> waveform = waveforms[i];
                if ((waveform.IsPrecisionTimingInitialized && waveform.PrecisionTiming.SampleIntervalMode == WaveformSampleIntervalMode.Irregular) ||
                    (!waveform.IsPrecisionTimingInitialized && waveform.Timing.SampleIntervalMode == WaveformSampleIntervalMode.Irregular))
                {
                    throw ExceptionBuilder.WaveformDoesNotMatchWaveformLayout(channels[i].Name);
                }
            }

            // All waveforms have the same sample count, therefore write them in chunks using one write call per chunk.
            int chunkWaveformSampleCount = TdmsDataConverter.GetChunkSampleCount(channels.Length, (uint)waveforms[0].SampleCount, 8);
            TData[] rawData = null;
            double[] scaledData = null;
            if (waveformWriteOptions.WriteScaledData)
            {
                // The buffer is sized for one chunk across all channels and reused between
                // iterations until the last, shorter chunk.
                scaledData = new double[chunkWaveformSampleCount * channels.Length];
            }
            else
            {
                rawData = new TData[chunkWaveformSampleCount * channels.Length];
            }

            int iteration = 0;
            // Zero samples skip the loop entirely, and only the timing properties get written.
            int numberOfSamplesToWrite = waveforms[0].SampleCount;

            // Decide how many iterations to take to write all elements with the constraint that each iteration is no more than the chunk count.
            while (numberOfSamplesToWrite > 0)
            {
                // Get offset and also just in case the last chunk is smaller, resize the raw or scaled data container.
                int offset = iteration * chunkWaveformSampleCount;
                int chunkSampleCount = chunkWaveformSampleCount;
                // The final chunk may be shorter, so the buffer is reallocated to exactly
                // chunkSampleCount per channel. Otherwise, the non-interleaved write would split
                // the longer buffer wrongly across channels. For example, 2500 samples with a
                // chunk of 1000 are written as 1000, 1000 and 500.
                if (chunkSampleCount > numberOfSamplesToWrite)
                {
                    chunkSampleCount = numberOfSamplesToWrite;

                    if (waveformWriteOptions.WriteScaledData)
                    {
                        scaledData = new double[chunkSampleCount * channels.Length];
                    }
                    else
                    {
                        rawData = new TData[chunkSampleCount * channels.Length];
                    }
                }

                // Fill the container with the waveform values so they can be written in one contiguous chunk.
                for (int i = 0; i < channels.Length; ++i)
                {
                    if (waveformWriteOptions.WriteScaledData)
                    {
                        // Non-interleaved packing: channel i's samples take the block starting at
                        // i * chunkSampleCount. With 3 channels and 1000 samples per chunk,
                        // channel 1 fills elements 1000–1999.
                        waveforms[i].GetScaledData(offset, chunkSampleCount, scaledData, i * chunkSampleCount);
                    }
                    else
                    {
                        waveforms[i].GetRawData(offset, chunkSampleCount, rawData, i * chunkSampleCount);
                    }
                }

                // Write the data to the channel using the non-interleaved layout.
                if (waveformWriteOptions.WriteScaledData)
                {
                    // This goes through the public AppendData. Each chunk is therefore checked
                    // again for membership, data type and the interleaved save rule.
                    this.AppendData<double>(channels, scaledData, TdmsDataLayout.NonInterleaved, waveformWriteOptions.SaveFile);
                }
                else
                {
                    this.AppendData<TData>(channels, rawData, TdmsDataLayout.NonInterleaved, waveformWriteOptions.SaveFile);
                }

                // Increment the iteration and remove count for samples just written.
                ++iteration;
                numberOfSamplesToWrite -= chunkSampleCount;
            }

            // Set the timing properties now on all the channels, which is more likely to fail than writing data.
            for (int i = 0; i < channels.Length; ++i)
            {
                DoSetTimingPropertiesForExistingChannel(channels[i], waveforms[i]);
            }
        }

        /// <summary>
        /// Performs writing a single analog waveform with paired timing channels (actually does the operation).
        /// </summary>
        /// <typeparam name="TData">The data type of the waveform.</typeparam>
        /// <param name="channelGroupChannels">The channels of the channel group.</param>
        /// <param name="indexOfChannel">The index of the channel to write the waveform to.</param>
        /// <param name="waveform">The waveform to write to the channel.</param>
        /// <param name="waveformWriteOptions">The write options for the analog waveforms.</param>
        private void DoWriteSingleAnalogWaveformWithPairedTimingChannels<TData>(TdmsChannelCollection channelGroupChannels, int indexOfChannel, AnalogWaveform<TData> waveform, TdmsAnalogWaveformWriteOptions waveformWriteOptions)
        {
            TdmsChannel channelToWrite = channelGroupChannels[indexOfChannel];

            // Only waveforms with irregular timing can be written in PairedTimingChannels layout.
            if ((waveform.IsPrecisionTimingInitialized && waveform.PrecisionTiming.SampleIntervalMode != WaveformSampleIntervalMode.Irregular) ||
                (!waveform.IsPrecisionTimingInitialized && waveform.Timing.SampleIntervalMode != WaveformSampleIntervalMode.Irregular))
            {
                throw ExceptionBuilder.WaveformDoesNotMatchWaveformLayout(channelToWrite.Name);
            }

            // Check if the channel has a timing channel, otherwise set the timing channel to the closest one preceding it.
            TdmsChannel timingChannel = channelToWrite.GetLinkedChannel();
            if (timingChannel == null)
            {
                // The channel just before the target in the group is used as its timing channel
                // when none is linked. Index 0 has no channel before it and is rejected.
                int precedingIndex = indexOfChannel - 1;
                if (precedingIndex < 0)
                {
                    throw ExceptionBuilder.NoCorrespondingTimingChannel();
                }

                timingChannel = channelGroupChannels[precedingIndex];

                // Store this new timing channel now that it matters.
                channelToWrite.SetLinkedChannel(timingChannel);
            }

            // The writing below would fail anyway, but check early to avoid writing data then failing on timing setting.
            Type timingChannelDataType = timingChannel.GetDataType();
            // The timing type is checked before any sample data is appended. A bad timing channel
            // then leaves the data channel unchanged.
            if (timingChannelDataType != typeof(double) && timingChannelDataType != typeof(PrecisionDateTime))
            {
                throw ExceptionBuilder.TimingChannelNotValid();
            }

            // Write the data to the raw data channel.
            if (waveformWriteOptions.WriteScaledData && channelToWrite.GetDataType() == typeof(double))
            {
                double[] scaledData = waveform.GetScaledData();
                channelToWrite.AppendData<double>(scaledData, waveformWriteOptions.SaveFile);
            }
            else
            {
                TData[] rawData = waveform.GetRawData();
                channelToWrite.AppendData<TData>(rawData, waveformWriteOptions.SaveFile);
            }
            
            // Set the timing properties for both channels.
            DoSetTimingPropertiesForExistingChannel(channelToWrite, timingChannel, waveform, waveformWriteOptions);

            if (waveform.IsPrecisionTimingInitialized)
            {
                PrecisionDateTime[] preciseTimeStamps = waveform.GetPrecisionTimeStamps();
                if (timingChannelDataType == typeof(double))
                {
                    double[] doubles = new double[preciseTimeStamps.Length];
                    for (int j = 0; j < preciseTimeStamps.Length; ++j)
                    {
                        doubles[j] = preciseTimeStamps[j].WholeSeconds + preciseTimeStamps[j].FractionalSeconds * TdmsDataConverter.SecondsPerFraction;
                    }

                    timingChannel.AppendData<double>(doubles, waveformWriteOptions.SaveFile);
                }
                else
                {
                    timingChannel.AppendData<PrecisionDateTime>(preciseTimeStamps, waveformWriteOptions.SaveFile);
                }
            }
            else
            {
                DateTime[] timeStamps = waveform.GetTimeStamps();
                if (timingChannelDataType == typeof(double))
                {
                    double[] doubles = new double[timeStamps.Length];
                    for (int j = 0; j < timeStamps.Length; ++j)
                    {
                        // DateTime ticks are converted to seconds as doubles for double-typed
                        // timing channels.
                        doubles[j] = timeStamps[j].Ticks * TdmsDataConverter.SecondsPerDateTimeTick;
                    }

                    timingChannel.AppendData<double>(doubles, waveformWriteOptions.SaveFile);
                }
                else
                {
                    // A PrecisionDateTime timing channel can take DateTime values because
                    // AppendData accepts DateTime for PrecisionDateTime channels.
                    timingChannel.AppendData<DateTime>(timeStamps, waveformWriteOptions.SaveFile);
                }
            }
        }

        /// <summary>
        /// Performs writing multiple analog waveforms with paired timing channels (actually does the operation).
        /// </summary>
        /// <typeparam name="TData">The data type of the waveform.</typeparam>
        /// <param name="channels">The channels of the data to write to.</param>
        /// <param name="waveforms">The waveforms to write to the channels.</param>
        /// <param name="waveformWriteOptions">The write options for the analog waveforms.</param>
        private void DoWriteMultipleAnalogWaveformsWithPairedTimingChannels<TData>(
            TdmsChannel[] channels, 
            AnalogWaveform<TData>[] waveforms, 
            TdmsAnalogWaveformWriteOptions waveformWriteOptions)
        {
            // Only waveforms with irregular timing can be written in PairedTimingChannels layout.
            for (int i = 0; i < channels.Length; ++i)
            {
                AnalogWaveform<TData> waveform = waveforms[i];
                if ((waveform.IsPrecisionTimingInitialized && waveform.PrecisionTiming.SampleIntervalMode != WaveformSampleIntervalMode.Irregular) ||
                    (!waveform.IsPrecisionTimingInitialized && waveform.Timing.SampleIntervalMode != WaveformSampleIntervalMode.Irregular))
                {
                    throw ExceptionBuilder.WaveformDoesNotMatchWaveformLayout(channels[i].Name);
                }
            }

            // Find which channels have timing channels and if not set it to the previous
            // channel of the channel list. Write the raw data for each waveform.
            TdmsChannelCollection channelGroupChannels = null;
            TdmsChannel[] timingChannels = new TdmsChannel[channels.Length];

            // All waveforms have the same sample count, therefore write them in chunks using one write call per chunk.
            int chunkWaveformSampleCount = TdmsDataConverter.GetChunkSampleCount(channels.Length, (uint)waveforms[0].SampleCount, 8);
            TData[] rawData = null;
            double[] scaledData = null;
            if (waveformWriteOptions.WriteScaledData)
            {
                scaledData = new double[chunkWaveformSampleCount * channels.Length];
            }
            else
            {
                rawData = new TData[chunkWaveformSampleCount * channels.Length];
            }

            int iteration = 0;
            int numberOfSamplesToWrite = waveforms[0].SampleCount;

            // Decide how many iterations to take to write all elements with the constraint that each iteration is no more than the chunk count.
            while (numberOfSamplesToWrite > 0)
            {
                // Get offset and also just in case the last chunk is smaller, resize the raw or scaled data container.
                int offset = iteration * chunkWaveformSampleCount;
                int chunkSampleCount = chunkWaveformSampleCount;
                if (chunkSampleCount > numberOfSamplesToWrite)
                {
                    chunkSampleCount = numberOfSamplesToWrite;

                    if (waveformWriteOptions.WriteScaledData)
                    {
                        scaledData = new double[chunkSampleCount * channels.Length];
                    }
                    else
                    {
                        rawData = new TData[chunkSampleCount * channels.Length];
                    }
                }

                // Fill the container with the waveform values so they can be written in one contiguous chunk.
                for (int i = 0; i < channels.Length; ++i)
                {
                    if (waveformWriteOptions.WriteScaledData)
                    {
                        waveforms[i].GetScaledData(offset, chunkSampleCount, scaledData, i * chunkSampleCount);
                    }
                    else
                    {
                        waveforms[i].GetRawData(offset, chunkSampleCount, rawData, i * chunkSampleCount);
                    }
                }

                // Write the data to the channel using the non-interleaved layout.
                if (waveformWriteOptions.WriteScaledData)
                {
                    this.AppendData<double>(channels, scaledData, TdmsDataLayout.NonInterleaved, waveformWriteOptions.SaveFile);
                }
                else
                {
                    this.AppendData<TData>(channels, rawData, TdmsDataLayout.NonInterleaved, waveformWriteOptions.SaveFile);
                }

                // Increment the iteration and remove count for samples just written.
                ++iteration;
                numberOfSamplesToWrite -= chunkSampleCount;
            }
            
            // This is cleared as soon as two neighbouring timing channels differ in type. With all
            // types equal, comparing neighbours is enough.
            bool timingDataTypesAreTheSame = true;
            Type[] timingDataTypes = new Type[channels.Length];
            for (int i = 0; i < channels.Length; ++i)
            {
                // Chain through and set all the timing channels.
                if (channels[i].GetLinkedChannel() == null)
                {
                    // The group's channel list is fetched at most once, and only when some channel
                    // lacks a link.
                    if (channelGroupChannels == null)
                    {
                        channelGroupChannels = this.GetChannels();
                    }

                    int indexOfChannel = channelGroupChannels.IndexOf(channels[i]);
                    int precedingIndex = indexOfChannel - 1;
                    // The first channel of the group has no channel before it, so it cannot be
                    // given a timing channel.
                    if (precedingIndex < 0)
                    {
                        throw ExceptionBuilder.NoCorrespondingTimingChannel();
                    }

                    timingChannels[i] = channelGroupChannels[precedingIndex];

                    // Store this new timing channel now that it matters.
                    channels[i].SetLinkedChannel(timingChannels[i]);
                }
                else
                {
                    timingChannels[i] = channels[i].GetLinkedChannel();
                }

                // The writing below would fail anyway, but check early to avoid writing data then failing on timing setting.
                timingDataTypes[i] = timingChannels[i].GetDataType();
                // Timing channels must hold double seconds or PrecisionDateTime. This is checked
                // before any timing property or timestamp is written.
                if (timingDataTypes[i] != typeof(double) && timingDataTypes[i] != typeof(PrecisionDateTime))
                {
                    throw ExceptionBuilder.TimingChannelNotValid();
                }
                else
                {
                    if (timingDataTypesAreTheSame && i > 0 && timingDataTypes[i - 1] != timingDataTypes[i])
                    {
                        timingDataTypesAreTheSame = false;
                    }
                }
            }

            // Set the timing properties now on all the channels, which is more likely to fail than writing data.
            for (int i = 0; i < channels.Length; ++i)
            {
                DoSetTimingPropertiesForExistingChannel(channels[i], timingChannels[i], waveforms[i], waveformWriteOptions);
            }

            // Write out the timing channels.
            if (timingDataTypesAreTheSame)
            {
                // Timing chunks are sized with 16 + 64 as the per-sample size in bytes, which is
                // larger than for sample data, so each timing chunk holds fewer samples.
                chunkWaveformSampleCount = TdmsDataConverter.GetChunkSampleCount(timingChannels.Length, (uint)waveforms[0].SampleCount, 16 + 64);
                double[] doubles = null;
                // Timestamps are always gathered as PrecisionDateTime and converted per chunk when
                // the timing channels are double.
                PrecisionDateTime[] preciseTimeStamps = new PrecisionDateTime[chunkWaveformSampleCount * timingChannels.Length];

                iteration = 0;
                numberOfSamplesToWrite = waveforms[0].SampleCount;

                // Decide how many iterations to take to write all elements with the constraint that each iteration is no more than the chunk count.
                while (numberOfSamplesToWrite > 0)
                {
                    // Get offset and also just in case the last chunk is smaller, resize the timestamp container.
                    int offset = iteration * chunkWaveformSampleCount;
                    int chunkSampleCount = chunkWaveformSampleCount;

                    if (chunkSampleCount > numberOfSamplesToWrite)
                    {
                        chunkSampleCount = numberOfSamplesToWrite;
                        // The last timing chunk gets an exactly sized buffer for the same reason
                        // as the sample buffers.
                        preciseTimeStamps = new PrecisionDateTime[chunkSampleCount * timingChannels.Length];
                    }

                    // Fill the container with the timing values so they can be written in one contiguous chunk.
                    for (int i = 0; i < channels.Length; ++i)
                    {
                        // Same non-interleaved layout as the sample data: waveform i's timestamps
                        // take the block starting at i * chunkSampleCount.
                        waveforms[i].GetPrecisionTimeStamps(offset, chunkSampleCount, preciseTimeStamps, i * chunkSampleCount);
                    }

                    // The batched path runs only when all timing channels share one type, so the
                    // first entry decides the type for every channel.
                    if (timingDataTypes[0] == typeof(double))
                    {
                        doubles = new double[preciseTimeStamps.Length];
                        for (int j = 0; j < preciseTimeStamps.Length; ++j)
                        {
                            doubles[j] = preciseTimeStamps[j].WholeSeconds + preciseTimeStamps[j].FractionalSeconds * TdmsDataConverter.SecondsPerFraction;
                        }

                        // Write the timing data to the timing channels.
                        this.AppendData<double>(timingChannels, doubles, TdmsDataLayout.NonInterleaved, waveformWriteOptions.SaveFile);
                    }
                    else
                    {
                        // Write the timing data to the timing channels.
                        this.AppendData<PrecisionDateTime>(timingChannels, preciseTimeStamps, TdmsDataLayout.NonInterleaved, waveformWriteOptions.SaveFile);
                    }

                    // Increment the iteration and remove count for samples just written.
                    ++iteration;
                    numberOfSamplesToWrite -= chunkSampleCount;
                }
            }
            else
            {
                for (int i = 0; i < waveforms.Length; ++i)
                {
                    AnalogWaveform<TData> waveform = waveforms[i];
                    if (waveform.IsPrecisionTimingInitialized)
                    {
                        PrecisionDateTime[] preciseTimeStamps = waveform.GetPrecisionTimeStamps();
                        if (timingDataTypes[i] == typeof(double))
                        {
                            double[] doubles = new double[preciseTimeStamps.Length];
                            for (int j = 0; j < preciseTimeStamps.Length; ++j)
                            {
                                doubles[j] = preciseTimeStamps[j].WholeSeconds + preciseTimeStamps[j].FractionalSeconds * TdmsDataConverter.SecondsPerFraction;
                            }

                            timingChannels[i].AppendData<double>(doubles, waveformWriteOptions.SaveFile);
                        }
                        else
                        {
                            timingChannels[i].AppendData<PrecisionDateTime>(preciseTimeStamps, waveformWriteOptions.SaveFile);
                        }
                    }
                    else
                    {
                        DateTime[] timeStamps = waveform.GetTimeStamps();
                        if (timingDataTypes[i] == typeof(double))
                        {
                            double[] doubles = new double[timeStamps.Length];
                            for (int j = 0; j < timeStamps.Length; ++j)
                            {
                                doubles[j] = timeStamps[j].Ticks * TdmsDataConverter.SecondsPerDateTimeTick;
                            }

                            timingChannels[i].AppendData<double>(doubles, waveformWriteOptions.SaveFile);
                        }
                        else
                        {
                            timingChannels[i].AppendData<DateTime>(timeStamps, waveformWriteOptions.SaveFile);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Sets the waveform properties on a channel and on its timing channel.
        /// </summary>
        /// <typeparam name="TData">The data type of the waveform.</typeparam> 
        /// <param name="channel">The channel to write to.</param>
        /// <param name="timingChannel">The timing channel to write to.</param>
        /// <param name="waveform">The waveform being written to the channel.</param> 
        /// <param name="waveformWriteOptions">The write options for the analog waveform.</param> 
        private static void DoSetTimingPropertiesForExistingChannel<TData>(
            TdmsChannel channel, 
            TdmsChannel timingChannel, 
            AnalogWaveform<TData> waveform, 
            TdmsAnalogWaveformWriteOptions waveformWriteOptions)
        {
            // Write the sample count property.
            TdmsDataAccessor.SetChannelProperty(channel.Handle, waveformSampleCountName, waveform.Samples.Count);

            // Write the unit string of the timing channel.
            TdmsDataAccessor.SetChannelProperty(timingChannel.Handle, waveformSampleUnitString, unitStringSeconds);

            // Write the optional timing properties.
            if (waveformWriteOptions.ContainsTimingProperties)
            {
                TdmsDataAccessor.SetChannelProperty(timingChannel.Handle, waveformTimingAxisName, waveformWriteOptions.TimingAxisName);
                TdmsDataAccessor.SetChannelProperty(timingChannel.Handle, waveformTimingType, waveformWriteOptions.WaveformTimingTypeString);
            }
        }

        /// <summary>
        /// Sets the properties for an analog waveform for a channel.
        /// </summary>
        /// <typeparam name="TData">The data type of the waveform.</typeparam>
        /// <param name="channel">The channel of the group to set the properties for.</param>
        /// <param name="waveform">The waveform with the properties to set.</param>
        private static void DoSetTimingPropertiesForExistingChannel<TData>(TdmsChannel channel, AnalogWaveform<TData> waveform)
        {
            if (waveform.IsPrecisionTimingInitialized)
            {
                // Only set the start time if the timestamp has been set.
                if (waveform.PrecisionTiming.HasTimeStamp)
                {
                    TdmsDataAccessor.SetChannelProperty(channel.Handle, waveformStartTimeName, waveform.PrecisionTiming.StartTime);
                }

                TdmsDataAccessor.SetChannelProperty(channel.Handle, waveformOffsetName, waveform.PrecisionTiming.TimeOffset.TotalSeconds);

                if (waveform.PrecisionTiming.SampleIntervalMode == WaveformSampleIntervalMode.Regular)
                {
                    TdmsDataAccessor.SetChannelProperty(channel.Handle, waveformIncrementName, waveform.PrecisionTiming.SampleInterval.TotalSeconds);
                }
            }
            else
            {
                // Only set the start time if the timestamp has been set.
                if (waveform.Timing.HasTimeStamp)
                {
                    TdmsDataAccessor.SetChannelProperty(channel.Handle, waveformStartTimeName, waveform.Timing.StartTime);
                }

                TdmsDataAccessor.SetChannelProperty(channel.Handle, waveformOffsetName, waveform.Timing.TimeOffset.TotalSeconds);

                if (waveform.Timing.SampleIntervalMode == WaveformSampleIntervalMode.Regular)
                {
                    TdmsDataAccessor.SetChannelProperty(channel.Handle, waveformIncrementName, waveform.Timing.SampleInterval.TotalSeconds);
                }
            }

            // Write the sample count property.
            TdmsDataAccessor.SetChannelProperty(channel.Handle, waveformSampleCountName, waveform.Samples.Count);
        }

        /// <summary>
        /// Performs writing a single digital waveform (actually does the operation).
        /// </summary>
        /// <param name="channel">The channel of the data to write to.</param>
        /// <param name="waveform">The waveform to write to the channel.</param>
        /// <param name="saveFile">The save option for the TDMS file on disk.</param>
        private void DoWriteSingleDigitalWaveform(TdmsChannel channel, DigitalWaveform waveform, TdmsSaveFile saveFile)
        {
            TdmsChannelCollection channelGroupChannels = this.GetChannels();
            int indexOfChannel = channelGroupChannels.IndexOf(channel);

            // Make sure there are enough signals in the channel group for the digital waveform.
            if (indexOfChannel + waveform.Signals.Count > channelGroupChannels.Count)
            {
                throw ExceptionBuilder.NotEnoughDigitalWaveformChannels();
            }

            // A waveform with zero signals would give an empty array, and channels[0] would then
            // throw.
            TdmsChannel[] channels = new TdmsChannel[waveform.Signals.Count];
            channels[0] = channel;
            // The first channel's type was already checked by the caller. Only the following
            // channels are checked for byte type here.
            for (int i = 1; i < channels.Length; ++i)
            {
                if (channelGroupChannels[indexOfChannel + i].GetDataType() != typeof(byte))
                {
                    throw ExceptionBuilder.MethodTypeDoesNotMatchChannelDataType();
                }

                channels[i] = channelGroupChannels[indexOfChannel + i];
            }

            // Now write the digital data.
            for (int i = 0; i < channels.Length; ++i)
            {
                TdmsChannel channelToWriteTo = channels[i];
                // Operation needs to be explicitly byte, in order to avoid T data type mismatch.
                byte[] digitalData = new byte[waveform.Signals[i].States.Count];
                for (int j = 0; j < digitalData.Length; ++j)
                {
                    // Each state is narrowed to a byte per sample, matching the byte-only check on
                    // the target channels.
                    digitalData[j] = (byte)waveform.Signals[i].States[j];
                }

                channelToWriteTo.AppendData<byte>(digitalData, saveFile);

                // Write the digital signal value for the channel.
                TdmsDataAccessor.SetChannelProperty(channelToWriteTo.Handle, waveformDigitalSignal, i);

                // Set properties on the channel
                if (waveform.IsPrecisionTimingInitialized)
                {
                    // Only set the start time if the timestamp has been set.
                    if (waveform.PrecisionTiming.HasTimeStamp)
                    {
                        TdmsDataAccessor.SetChannelProperty(channelToWriteTo.Handle, waveformStartTimeName, waveform.PrecisionTiming.StartTime);
                    }

                    TdmsDataAccessor.SetChannelProperty(channelToWriteTo.Handle, waveformOffsetName, waveform.PrecisionTiming.TimeOffset.TotalSeconds);

                    if (waveform.PrecisionTiming.SampleIntervalMode == WaveformSampleIntervalMode.Regular)
                    {
                        TdmsDataAccessor.SetChannelProperty(channelToWriteTo.Handle, waveformIncrementName, waveform.PrecisionTiming.SampleInterval.TotalSeconds);
                    }
                }
                else
                {
                    // Only set the start time if the timestamp has been set.
                    if (waveform.Timing.HasTimeStamp)
                    {
                        TdmsDataAccessor.SetChannelProperty(channelToWriteTo.Handle, waveformStartTimeName, waveform.Timing.StartTime);
                    }

                    TdmsDataAccessor.SetChannelProperty(channelToWriteTo.Handle, waveformOffsetName, waveform.Timing.TimeOffset.TotalSeconds);

                    if (waveform.Timing.SampleIntervalMode == WaveformSampleIntervalMode.Regular)
                    {
                        TdmsDataAccessor.SetChannelProperty(channelToWriteTo.Handle, waveformIncrementName, waveform.Timing.SampleInterval.TotalSeconds);
                    }
                }

                // Write the sample count property.
                TdmsDataAccessor.SetChannelProperty(channelToWriteTo.Handle, waveformSampleCountName, digitalData.Length);
            }
        }
        #endregion

        // METHODS WITH DATA READING
        #region Methods with Data Reading
        /// <summary>
        /// Gets the waveform from the specified channel.
        /// </summary>
        /// <typeparam name="TData">The data type of the waveform.</typeparam>
        /// <param name="channel">The channel of the group.</param>
        /// <returns>The waveform of the channel.</returns>
        public AnalogWaveform<TData> GetAnalogWaveform<TData>(TdmsChannel channel)
        {
            lock (SyncLock.SyncRoot)
            {
                if (channel == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("channel");
                }

                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                TdmsChannelCollection channelGroupChannels = this.GetChannels();
                if (!channelGroupChannels.Contains(channel))
                {
                    throw ExceptionBuilder.ChannelNotMemberOfChannelGroup();
                }

                return this.GetAnalogWaveformFromSpecifiedChannel<TData>(channel, channelGroupChannels, false);
            }
        }

        /// <summary>
        /// Gets the waveform from the specified channel.
        /// </summary>
        /// <typeparam name="TData">The data type of the waveform.</typeparam>
        /// <param name="channel">The channel of the group.</param>
        /// <param name="precisionTiming"><b>True</b><br/> to get precision timing, else <b>false</b> to get legacy timing.</param>
        /// <returns>The waveform of the channel.</returns>
        public AnalogWaveform<TData> GetAnalogWaveform<TData>(TdmsChannel channel, bool precisionTiming)
        {
            lock (SyncLock.SyncRoot)
            {
                if (channel == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("channel");
                }

                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                TdmsChannelCollection channelGroupChannels = this.GetChannels();
                if (!channelGroupChannels.Contains(channel))
                {
                    throw ExceptionBuilder.ChannelNotMemberOfChannelGroup();
                }

                return this.GetAnalogWaveformFromSpecifiedChannel<TData>(channel, channelGroupChannels, precisionTiming);
            }
        }

        /// <summary>
        /// Gets the waveform from the specified channel.
        /// </summary>
        /// <typeparam name="TData">The data type of the waveform.</typeparam>
        /// <param name="channel">The channel of the group.</param>
        /// <param name="channelGroupChannels">The channels of the group.</param>
        /// <param name="precisionTiming"><b>True</b><br/> to get precision timing, else <b>false</b> to get legacy timing.</param>
        /// <returns>The waveform of the channel.</returns>
        private AnalogWaveform<TData> GetAnalogWaveformFromSpecifiedChannel<TData>(TdmsChannel channel, TdmsChannelCollection channelGroupChannels, bool precisionTiming)
        {
            Type channelDataType = channel.GetDataType();
            // TData must equal the channel type exactly. DateTime and PrecisionDateTime channels
            // are timestamps, never waveform samples.
            if (channelDataType != typeof(TData))
            {
                throw ExceptionBuilder.MethodTypeDoesNotMatchChannelDataType();
            }

            if (channelDataType == typeof(PrecisionDateTime) || channelDataType == typeof(DateTime))
            {
                throw ExceptionBuilder.ChannelDataNotWaveform(channel.Name);
            }

            AnalogWaveform<TData> waveform = new AnalogWaveform<TData>(0);
            switch (this.WaveformLayout)
            {
                case TdmsWaveformLayout.NoTimeChannel:
                    TData[] data = channel.GetData<TData>();
                    waveform = AnalogWaveform<TData>.FromArray1D(data);
                    // Without a timing channel, timing is rebuilt from the channel's wf_
                    // properties. This happens even when precisionTiming is false.
                    waveform.PrecisionTiming = GetPrecisionTiming(channel);
                    break;
                case TdmsWaveformLayout.SingleTimeChannel:
                    // In single-time-channel layout, the group's first channel is the timing
                    // channel shared by all data channels.
                    TdmsChannel timingChannel = channelGroupChannels[0];

                    ulong dataCount = TdmsDataAccessor.GetDataValueCount(channel.Handle);
                    ulong waveformSampleCount = TdmsDataAccessor.GetDataValueCount(timingChannel.Handle);
                    // Each data sample needs exactly one timestamp. Different counts are rejected
                    // instead of being paired partially.
                    if (dataCount != waveformSampleCount)
                    {
                        throw ExceptionBuilder.SampleAndTimeStampCountNotEqual(channel.Name);
                    }

                    data = channel.GetData<TData>();
                    waveform = AnalogWaveform<TData>.FromArray1D(data);

                    if (precisionTiming)
                    {
                        waveform.PrecisionTiming = GetPreciseTimingFromTimingChannel(timingChannel);
                    }
                    else
                    {
                        waveform.Timing = GetLegacyTimingFromTimingChannel(timingChannel);
                    }

                    break;
                case TdmsWaveformLayout.PairedTimeAndSampleChannels:
                    int index = channelGroupChannels.IndexOf(channel);
                    if (index < 0)
                    {
                        throw ExceptionBuilder.ChannelDataNotWaveform(channel.Name);
                    }

                    // The channel has to be the second channel of a pair.
                    if ((index % 2) != 1)
                    {
                        throw ExceptionBuilder.ChannelDoesNotMatchWaveformLayout(channel.Name);
                    }

                    timingChannel = channelGroupChannels[index - 1];

                    dataCount = TdmsDataAccessor.GetDataValueCount(channel.Handle);
                    waveformSampleCount = TdmsDataAccessor.GetDataValueCount(timingChannel.Handle);
                    if (dataCount != waveformSampleCount)
                    {
                        throw ExceptionBuilder.SampleAndTimeStampCountNotEqual(channel.Name);
                    }

                    data = channel.GetData<TData>();
                    waveform = AnalogWaveform<TData>.FromArray1D(data);

                    if (precisionTiming)
                    {
                        waveform.PrecisionTiming = GetPreciseTimingFromTimingChannel(timingChannel);
                    }
                    else
                    {
                        waveform.Timing = GetLegacyTimingFromTimingChannel(timingChannel);
                    }

                    break;
                default:
                    throw ExceptionBuilder.UnknownWaveformLayout();
            }

            // A stored waveform name is restored only if the property exists. Otherwise the
            // waveform keeps its default name.
            TdmsProperty waveformNameProperty = channel.GetProperty(waveformChannelName);
            if (waveformNameProperty != null)
            {
                string waveformName = waveformNameProperty.GetValue<string>();
                waveform.ChannelName = waveformName;
            }

            return waveform;
        }

        /// <summary>
        /// Gets the waveforms from the known layout.
        /// </summary>
        /// <typeparam name="TData">The data type of the waveforms to get.</typeparam>
        /// <returns>An array of the waveforms.</returns>
        public AnalogWaveform<TData>[] GetAnalogWaveforms<TData>()
        {
            lock (SyncLock.SyncRoot)
            {
                return this.GetAnalogWaveforms<TData>(false);
            }
        }

        /// <summary>
        /// Gets the waveforms from the known layout.
        /// </summary>
        /// <typeparam name="TData">The data type of the waveforms to get.</typeparam>
        /// <param name="precisionTiming"><b>True</b><br/> to get precision timing, else <b>false</b> to get legacy timing.</param>
        /// <returns>An array of the waveforms.</returns>
        public AnalogWaveform<TData>[] GetAnalogWaveforms<TData>(bool precisionTiming)
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                TdmsChannelCollection channelGroupChannels = this.GetChannels();

                AnalogWaveform<TData>[] waveforms = new AnalogWaveform<TData>[0];
                switch (this.WaveformLayout)
                {
                    case TdmsWaveformLayout.NoTimeChannel:
                        // In no-time-channel layout, every channel in the group must hold data of
                        // type TData, or the whole call throws.
                        waveforms = new AnalogWaveform<TData>[channelGroupChannels.Count];
                        for (int i = 0; i < channelGroupChannels.Count; ++i)
                        {
                            waveforms[i] = this.GetAnalogWaveformFromSpecifiedChannel<TData>(channelGroupChannels[i], channelGroupChannels, precisionTiming);
                        }

                        break;
                    case TdmsWaveformLayout.SingleTimeChannel:
                        // The first channel is the shared timing channel and is skipped. A group
                        // with only that channel returns an empty array.
                        if (channelGroupChannels.Count > 1)
                        {
                            waveforms = new AnalogWaveform<TData>[channelGroupChannels.Count - 1];
                            for (int i = 1; i < channelGroupChannels.Count; ++i)
                            {
                                waveforms[i - 1] = this.GetAnalogWaveformFromSpecifiedChannel<TData>(channelGroupChannels[i], channelGroupChannels, precisionTiming);
                            }
                        }

                        break;
                    case TdmsWaveformLayout.PairedTimeAndSampleChannels:
                        // Paired layout needs an even number of channels, so that every timing
                        // channel has its data partner. Index i steps over the odd positions 1, 3,
                        // 5 and so on.
                        if (channelGroupChannels.Count > 1 && (channelGroupChannels.Count % 2) == 0)
                        {
                            waveforms = new AnalogWaveform<TData>[channelGroupChannels.Count / 2];
                            int i = 1;
                            int j = 0;
                            while (i < channelGroupChannels.Count)
                            {
                                waveforms[j] = this.GetAnalogWaveformFromSpecifiedChannel<TData>(channelGroupChannels[i], channelGroupChannels, precisionTiming);
                                i += 2;
                                j++;
                            }
                        }
                        else
                        {
                            throw ExceptionBuilder.ChannelsDoNotMatchWaveformLayout();
                        }

                        break;
                    default:
                        throw ExceptionBuilder.UnknownWaveformLayout();
                }

                return waveforms;
            }
        }

        /// <summary>
        /// Gets precision timing from WF properties on the specified channel.
        /// </summary>
        /// <param name="channel">The channel to get the WF properties from.</param>
        /// <returns>The precision timing for the channel.</returns>
        private static PrecisionWaveformTiming GetPrecisionTiming(TdmsChannel channel)
        {
            // Missing start time, offset or increment properties fall back to the default time and
            // 0 seconds.
            PrecisionWaveformTiming preciseTiming = PrecisionWaveformTiming.Empty;

            // Get timing info.
            PrecisionDateTime preciseDataStartTime = default(PrecisionDateTime);
            TdmsProperty startTime = channel.GetProperty(waveformStartTimeName);
            if (startTime != null)
            {
                preciseDataStartTime = startTime.GetValue<PrecisionDateTime>();
            }

            double offsetValue = 0;
            TdmsProperty offset = channel.GetProperty(waveformOffsetName);
            if (offset != null)
            {
                object offsetObject = offset.GetValue();
                try
                {
                    // Offset values that cannot be converted to double are ignored and left at 0.
                    offsetValue = Convert.ToDouble(offsetObject, CultureInfo.InvariantCulture);
                }
                catch (InvalidCastException)
                {
                }
            }

            double incrementValue = 0;
            TdmsProperty increment = channel.GetProperty(waveformIncrementName);
            if (increment != null)
            {
                object incrementObject = increment.GetValue();
                try
                {
                    incrementValue = Convert.ToDouble(incrementObject, CultureInfo.InvariantCulture);
                }
                catch (InvalidCastException)
                {
                }
            }

            PrecisionTimeSpan offsetFromStartTime = PrecisionTimeSpan.FromSeconds(offsetValue);
            PrecisionTimeSpan sampleInterval = PrecisionTimeSpan.FromSeconds(incrementValue);

            // A zero increment, whether missing or stored as 0, gives timing with no interval
            // instead of regular timing.
            if (incrementValue != 0)
            {
                preciseTiming = PrecisionWaveformTiming.CreateWithRegularInterval(sampleInterval, preciseDataStartTime, offsetFromStartTime);
            }
            else
            {
                preciseTiming = PrecisionWaveformTiming.CreateWithNoInterval(preciseDataStartTime, offsetFromStartTime);
            }

            return preciseTiming;
        }

        /// <summary>
        /// Gets the legacy timing from the timing channel.
        /// </summary>
        /// <param name="timingChannel">The timing channel to get the timing from.</param>
        /// <returns>The legacy timing.</returns>
        private static WaveformTiming GetLegacyTimingFromTimingChannel(TdmsChannel timingChannel)
        {
            Type dataType = timingChannel.GetDataType();

            // The timing channel must hold precision datetime values.
            if (dataType != typeof(PrecisionDateTime))
            {
                throw ExceptionBuilder.TimingChannelNotValid();
            }

            WaveformTiming timing = WaveformTiming.Empty;
            DateTime[] timingData = timingChannel.GetData<DateTime>();
            timing = WaveformTiming.CreateWithIrregularInterval(timingData);

            return timing;
        }

        /// <summary>
        /// Gets the precise timing from the timing channel.
        /// </summary>
        /// <param name="timingChannel">The timing channel to get the timing from.</param>
        /// <returns>The precise timing.</returns>
        private static PrecisionWaveformTiming GetPreciseTimingFromTimingChannel(TdmsChannel timingChannel)
        {
            Type dataType = timingChannel.GetDataType();

            // Must be precision datetime because we are getting precise timing.
            if (dataType != typeof(PrecisionDateTime))
            {
                throw ExceptionBuilder.TimingChannelNotValid();
            }

            PrecisionWaveformTiming preciseTiming = PrecisionWaveformTiming.Empty;
            PrecisionDateTime[] preciseTimingData = timingChannel.GetData<PrecisionDateTime>();
            preciseTiming = PrecisionWaveformTiming.CreateWithIrregularInterval(preciseTimingData);

            return preciseTiming;
        }

        /// <summary>
        /// Gets the digital waveform from the specified channel.
        /// </summary>
        /// <param name="channel">The channel of the group.</param>
        /// <returns>The waveform of the channel.</returns>
        public DigitalWaveform GetDigitalWaveform(TdmsChannel channel)
        {
            lock (SyncLock.SyncRoot)
            {
                if (channel == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("channel");
                }

                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                // Digital waveforms exist only in the no-time-channel layout, matching the only
                // layout the write path accepts.
                if (this.WaveformLayout == TdmsWaveformLayout.SingleTimeChannel || this.WaveformLayout == TdmsWaveformLayout.PairedTimeAndSampleChannels)
                {
                    throw ExceptionBuilder.DigitalWaveformLayoutNotSupported();
                }

                TdmsChannelCollection channelGroupChannels = this.GetChannels();
                if (!channelGroupChannels.Contains(channel))
                {
                    throw ExceptionBuilder.ChannelNotMemberOfChannelGroup();
                }
                
                int numberOfChannels = 0;
                // Only the waveform starting at the given channel is returned. Its channel count
                // is ignored.
                DigitalWaveform waveform = GetDigitalWaveformFromSpecifiedChannel(channelGroupChannels, channel, out numberOfChannels);
                // Digital waveforms read back are named after the channel group, not after any
                // channel.
                waveform.ChannelName = this.Name;
                return waveform;
            }
        }

        /// <summary>
        /// Gets all digital waveforms of the channel group.
        /// </summary>
        /// <returns>An array of the digital waveforms.</returns>
        public DigitalWaveform[] GetDigitalWaveforms()
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }

                if (this.WaveformLayout == TdmsWaveformLayout.SingleTimeChannel || this.WaveformLayout == TdmsWaveformLayout.PairedTimeAndSampleChannels)
                {
                    throw ExceptionBuilder.DigitalWaveformLayoutNotSupported();
                }

                TdmsChannelCollection channelGroupChannels = this.GetChannels();
                List<DigitalWaveform> waveforms = new List<DigitalWaveform>();
                int index = 0;
                // Every channel in the group must begin a valid digital waveform in turn. Any
                // untagged or misordered leftover channel makes the whole call throw.
                while (index < channelGroupChannels.Count)
                {
                    int numberOfChannels;
                    DigitalWaveform waveform = GetDigitalWaveformFromSpecifiedChannel(channelGroupChannels, channelGroupChannels[index], out numberOfChannels);
                    waveform.ChannelName = this.Name;
                    waveforms.Add(waveform);
                    // Advance by the number of channels the waveform just read used. This includes
                    // the run-index channel when compression is used, so the next read starts at
                    // the next waveform's first channel.
                    index += numberOfChannels;
                }

                return waveforms.ToArray();
            }
        }

        /// <summary>
        /// Returns a string that represents the channel group.
        /// </summary>
        /// <returns>The type name and the name of the channel group.</returns>
        public override string ToString()
        {
            lock (SyncLock.SyncRoot)
            {
                if (this.disposed)
                {
                    throw ExceptionBuilder.ChannelGroupDisposed();
                }

                if (this.channelGroupHandle == null)
                {
                    // A detached group cannot read its name from the file, so the name given at
                    // construction is shown.
                    return string.Format(CultureInfo.InvariantCulture, "{0}: Name={1}", this.GetType().Name, this.internalChannelGroupName);
                }

                return string.Format(CultureInfo.InvariantCulture, "{0}: Name={1}", this.GetType().Name, this.Name);
            }
        }

        /// <summary>
        /// Gets the digital waveform from the specified channel.
        /// </summary>
        /// <param name="channelGroupChannels">The channels of the group.</param>
        /// <param name="channel">The channel of the group to get.</param>
        /// <param name="numberOfChannels">The number of channels the digital waveform consumes.</param>
        /// <returns>The waveform of the channel.</returns>
        private static DigitalWaveform GetDigitalWaveformFromSpecifiedChannel(TdmsChannelCollection channelGroupChannels, TdmsChannel channel, out int numberOfChannels)
        {
            // Check for compression.
            bool usesCompression = false;
            TdmsChannel channelWithDigitalData = null;

            TdmsProperty digitalCompressionProperty = channel.GetProperty(waveformDigitalCompression);
            if (digitalCompressionProperty != null)
            {
                int digitalCompressionValue = 0;
                object digitalCompressionObject = digitalCompressionProperty.GetValue();
                try
                {
                    digitalCompressionValue = Convert.ToInt32(digitalCompressionObject, CultureInfo.InvariantCulture);
                }
                catch (InvalidCastException)
                {
                }

                // Any nonzero compression value marks this channel as the run-index channel. A
                // missing, zero or unconvertible value means the channel holds signal data
                // directly.
                if (digitalCompressionValue != 0)
                {
                    usesCompression = true;
                    channelWithDigitalData = channel;
                }
            }

            int index = channelGroupChannels.IndexOf(channel);
            if (index < 0)
            {
                throw ExceptionBuilder.ChannelDataNotWaveform(channel.Name);
            }

            int digitalSignal = 0;
            UInt32[] compressedDigitalData = null;
            if (usesCompression)
            {
                // Should be a UInt32.
                Type channelWithDigitalDataType = channelWithDigitalData.GetDataType();
                // The run-index channel must be UInt32, since its values are sample indexes into
                // the expanded waveform.
                if (channelWithDigitalDataType != typeof(UInt32))
                {
                    throw ExceptionBuilder.DigitalCompressionNotUInt();
                }

                // Get the index on the next channel.
                compressedDigitalData = channelWithDigitalData.GetData<UInt32>();
                // Compressed data with no run indexes cannot give a waveform length, so the read
                // is rejected.
                if (compressedDigitalData == null || compressedDigitalData.Length == 0)
                {
                    throw ExceptionBuilder.CompressedDigitalWaveformNoData();
                }

                // In compressed form, the signal channels follow the run-index channel. With no
                // channel after it, there is nothing to decode.
                if (index + 1 >= channelGroupChannels.Count)
                {
                    throw ExceptionBuilder.CompressedDigitalWaveformNoData();
                }

                // From here on, channel and index refer to the first signal channel. The byte-type
                // check, the signal count and the timing read all use that channel, not the
                // run-index channel.
                channel = channelGroupChannels[index + 1];
                ++index;
            }
            else
            {
                TdmsProperty digitalSignalProperty = channel.GetProperty(waveformDigitalSignal);
                // Without compression, the starting channel must carry a digital line property
                // that converts to int.
                if (!usesCompression && digitalSignalProperty == null)
                {
                    throw ExceptionBuilder.ChannelDataNotWaveform(channel.Name);
                }

                object digitalSignalObject = digitalSignalProperty.GetValue();
                try
                {
                    digitalSignal = Convert.ToInt32(digitalSignalObject, CultureInfo.InvariantCulture);
                }
                catch (InvalidCastException)
                {
                    throw ExceptionBuilder.ChannelDataNotWaveform(channel.Name);
                }

                // The first channel has to have the digital signal of 0.
                if (digitalSignal != 0)
                {
                    throw ExceptionBuilder.ChannelNotFirstDigitalSignal(channel.Name);
                }
            }

            Type dataType = channel.GetDataType();
            // Signal states are stored one byte per sample. Any other channel type cannot be
            // decoded as states.
            if (dataType != typeof(byte))
            {
                throw ExceptionBuilder.DigitalDataNotBytes();
            }
           
            // Count the consecutive channels with increasing digital signal numbers.
            int numberOfDigitalSignals = 0;
            // Starting at -1 accepts a first signal number of 0 or higher. Each following channel
            // must carry a strictly larger NI_DigitalLine value to count as part of the same
            // waveform.
            int digitalSignalControl = -1;
            for (int i = index; i < channelGroupChannels.Count; ++i)
            {
                TdmsChannel currentChannel = channelGroupChannels[i];
                TdmsProperty digitalSignalProperty = currentChannel.GetProperty(waveformDigitalSignal);
                // A channel without a digital line property ends the run, so the waveform covers
                // only the consecutive tagged channels starting at index.
                if (digitalSignalProperty == null)
                {
                    break;
                }

                object digitalPropertyObject = digitalSignalProperty.GetValue();
                try
                {
                    digitalSignal = Convert.ToInt32(digitalPropertyObject, CultureInfo.InvariantCulture);
                }
                catch (InvalidCastException)
                {
                    // A line number that cannot be converted to int also ends the run, without an
                    // error.
                    break;
                }

                // A repeated or decreasing signal number marks the start of the next waveform. For
                // example, signal numbers 0, 1, 2, 0, 1 split into a three-signal waveform
                // followed by a two-signal one.
                if (digitalSignal <= digitalSignalControl)
                {
                    break;
                }

                digitalSignalControl = digitalSignal;
                ++numberOfDigitalSignals;
            }

            // Get associated digital data into a container and also the max length of a digital signal.
            object[][] data = new object[numberOfDigitalSignals][];
            string[] channelNames = new string[numberOfDigitalSignals];
            int maxLength = 0;

            int j = 0;
            for (int i = index; i < index + numberOfDigitalSignals; ++i)
            {
                TdmsChannel currentDigitalChannel = channelGroupChannels[i];
                data[j] = currentDigitalChannel.GetData();
                channelNames[j] = currentDigitalChannel.Name;

                if (data[j].Length > maxLength)
                {
                    maxLength = data[j].Length;
                }

                ++j;
            }

            // Now put in the DigitalWaveform.
            DigitalWaveform waveform = new DigitalWaveform(0, 0);

            // After instantiating an empty waveform, there is no overload of GetService because the interface is explicit.
            IDigitalWaveformService digitalWaveformService = ((IServiceProvider)waveform).GetService(typeof(IDigitalWaveformService)) as IDigitalWaveformService;
            if (usesCompression)
            {
                // Compressed data stores, for each run, the sample index where that run starts. So
                // the last entry plus one is the expanded length of the waveform. For example, a
                // compressed channel holding [0, 3, 7] gives 8 samples: three runs covering
                // samples 0–2, 3–6 and 7.
                uint lastCompressedIndex = compressedDigitalData[compressedDigitalData.Length - 1];
                // The expanded length must fit in an int after adding one, because it becomes an
                // array dimension. An index of int.MaxValue or more is rejected as not a waveform.
                if (lastCompressedIndex >= int.MaxValue)
                {
                    throw ExceptionBuilder.ChannelDataNotWaveform(channelWithDigitalData.Name);
                }

                maxLength = (int)lastCompressedIndex + 1;
            }

            DigitalState[,] waveformData = new DigitalState[maxLength, numberOfDigitalSignals];
            for (int i = 0; i < numberOfDigitalSignals; ++i)
            {
                uint k = 0;
                uint digitalDataIndex = 0; // Index into the compressed digital data.
                // k walks the expanded sample positions. In compressed mode, digitalDataIndex
                // walks the runs, and each run's stored state repeats until the next run's start
                // index is reached.
                for (; k < maxLength; ++k)
                {
                    if (usesCompression)
                    {
                        // Check for compressed index going out of bounds on itself.
                        if ((digitalDataIndex + 1) < compressedDigitalData.Length)
                        {
                            // Check for compressed index going out of bounds with respect to the uncompressed digital waveform.
                            if (k >= compressedDigitalData[digitalDataIndex + 1])
                            {
                                ++digitalDataIndex;
                            }
                        }

                        // A signal channel with fewer runs than the compressed index expects
                        // leaves the remaining positions at the default DigitalState instead of
                        // throwing.
                        if ((digitalDataIndex) < data[i].Length)
                        {
                            DigitalState newState = (DigitalState)data[i][digitalDataIndex];
                            // Each stored byte must map to a defined DigitalState. Any other value
                            // makes the whole read fail.
                            if (!Enum.IsDefined(typeof(DigitalState), newState))
                            {
                                throw ExceptionBuilder.DigitalDataNotDigitalState();
                            }

                            waveformData[k, i] = newState;
                        }
                    }
                    else
                    {
                        // Uncompressed signals may differ in length. Positions past a shorter
                        // signal's end keep the default DigitalState up to maxLength, which is the
                        // longest signal's length.
                        if (k < data[i].Length)
                        {
                            DigitalState newState = (DigitalState)data[i][k];
                            if (!Enum.IsDefined(typeof(DigitalState), newState))
                            {
                                throw ExceptionBuilder.DigitalDataNotDigitalState();
                            }

                            waveformData[k, i] = newState;
                        }
                    }
                }
            }

            // Load the data into the digital waveform.
            digitalWaveformService.LoadData(waveformData);

            // Name the signals.
            for (int i = 0; i < numberOfDigitalSignals; ++i)
            {
                // Signal i takes the name of the i-th consecutive channel read, in file order.
                waveform.Signals[i].Name = channelNames[i];
            }

            // Set the number of channels consumed by the digital waveform.
            numberOfChannels = numberOfDigitalSignals;
            // The run-index channel is consumed as well. Callers that step through the group skip
            // it together with the signal channels.
            if (usesCompression)
            {
                numberOfChannels++;
            }

            // Set the timing.
            waveform.PrecisionTiming = GetPrecisionTiming(channel);
            return waveform;
        }
        #endregion

        // SHARED GETTER AND SETTER METHODS
        #region Shared Getter and Setter Methods
        /// <summary>
        /// Determines if the property name is cached.
        /// </summary>
        /// <param name="name">The name of the property.</param>
        /// <returns>True if the cache contains the property name.</returns>
        internal bool HasProperty(string name)
        {
            return this.cache.HasProperty(name);
        }

        /// <summary>
        /// Gets the specified channel group property, allowing the empty string to be returned.
        /// </summary>
        /// <param name="propertyName">The desired property name.</param>
        /// <returns>The property, or the empty string if it has never been set.</returns>
        private string GetStringPropertyValue(string propertyName)
        {
            if (this.disposed)
            {
                throw ExceptionBuilder.ChannelGroupDisposed();
            }

            // Before attaching, only the name and description are available, and they come from
            // the fields. Other properties throw.
            if (this.channelGroupHandle == null)
            {
                // Return the default values.
                if (propertyName == channelGroupName)
                {
                    return this.internalChannelGroupName;
                }
                else if (propertyName == channelGroupDescription)
                {
                    return this.internalChannelGroupDescription;
                }
                else
                {
                    throw ExceptionBuilder.ChannelGroupNotInitialized();
                }
            }
            else
            {
                // Read the property from the channel group if it is a string.
                string value = string.Empty;
                // A property that is missing or not a string reads back as an empty string, not
                // null.
                if (this.cache.HasProperty(propertyName) && TdmsChannelHelper.GetChannelGroupPropertyType(this.channelGroupHandle, propertyName) == TdmsPropertyDataType.String)
                {
                    TdmsChannelHelper.GetStringProperty(this.channelGroupHandle, propertyName, out value);
                }

                return value;
            }
        }

        /// <summary>
        /// Sets the specified channel group property, allowing the empty string.
        /// </summary>
        /// <param name="value">The new value to set.</param>
        /// <param name="propertyName">The desired property setting.</param>
        private void SetStringPropertyValue(string value, string propertyName)
        {
            if (value == null)
            {
                throw ExceptionBuilderBase.ArgumentNull("value");
            }

            if (this.disposed)
            {
                throw ExceptionBuilder.ChannelGroupDisposed();
            }

            // Update our cache.
            if (propertyName == channelGroupName)
            {
                this.internalChannelGroupName = value;
            }
            else if (propertyName == channelGroupDescription)
            {
                this.internalChannelGroupDescription = value;
            }
            else
            {
                throw ExceptionBuilder.ChannelGroupNotInitialized();
            }

            // The value is written to the file only while attached. Otherwise, Attach writes it
            // later.
            if (this.channelGroupHandle != null)
            {
                // Write it through to our TdmsFile.
                TdmsChannelHelper.SetStringProperty(this.channelGroupHandle, propertyName, value);
                this.fileParent.AutoSaveIfEnabled();
            }
        }
        #endregion

        // GENERAL UTILITIES
        #region General Utilities
        /// <summary>
        /// Checks if a channel is a member of a channel group.
        /// </summary>
        /// <param name="channel">The channel to check for membership in a channel group.</param>
        /// <returns>True if the channel is a member of the channel group, otherwise returns false.</returns>
        private bool DoesChannelMatchChannelGroup(TdmsChannel channel)
        {
            // Same handle means same group. Otherwise the group path derived from the channel's
            // full name is compared with this group's path.
            if (channel.Parent.channelGroupHandle == this.channelGroupHandle)
            {
                return true;
            }

            string channelGroupFullName = TdmsDataConverter.GetChannelGroupFullNameFromChannel(channel.FullName);
            return channelGroupFullName == this.FullName;
        }
        #endregion

        #region ITdmsContainerObject Members

        string ITdmsContainerObject.Description
        {
            get { return this.Description; }
        }

        TdmsPropertyCollection ITdmsContainerObject.GetProperties()
        {
            return this.GetProperties();
        }

        IEnumerable<ITdmsContainerObject> ITdmsContainerObject.GetChildren()
        {
            return this.GetChannels();
        }

        #endregion

        #region ITdmsObject Members

        string ITdmsObject.Name
        {
            get { return this.Name; }
        }

        ITdmsContainerObject ITdmsObject.Parent
        {
            get { return this.Parent; }
        }

        #endregion
    }
}
