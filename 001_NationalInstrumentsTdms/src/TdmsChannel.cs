/*
 * Models one channel of a TDMS file. A channel can stand alone, or it can be bound through a
 * ChannelHandle to a group of an open file. A channel made by the public constructor keeps its
 * name, description, unit string and data type in fields until AttachToGroup creates it in the
 * group; the internal constructor reads those values back from an existing handle instead. Reads
 * go through GetDataObjects or GetDataCore, which check the index and count against the handle's
 * value count and then dispatch on the channel's data type. Writes go through AppendDataCore,
 * which asks the group to save afterwards. Most public members take the shared SyncLock.SyncRoot
 * lock and reject a disposed channel, or an unattached one where a handle is needed.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using NationalInstruments.Restricted;
using NationalInstruments.Tdms.Internal;

namespace NationalInstruments.Tdms {
    /// <summary>
    /// The explicit interface members at the end forward to the public ones. A channel reports no
    /// children, so it is a leaf of the object tree.
    /// </summary>
    public sealed class TdmsChannel : ITdmsContainerObject, IDisposable {
        /// <summary>
        /// These keys name properties in the file. They also select which backing field
        /// GetStringPropertyValue and SetStringPropertyValue read or write.
        /// </summary>
        private const string NamePropertyName = "name";
        private const string DescriptionPropertyName = "description";
        private const string UnitStringPropertyName = "unit_string";

        /// <summary>
        /// Holds the name passed to the constructor or read from the file, and the Name setter
        /// updates it. AttachToGroup uses it to create the channel, and ToString uses it while no
        /// handle exists.
        /// </summary>
        private string internalName;
        private TdmsDataType channelDataType;
        private string channelDescription;
        private string channelUnitString;
        /// <summary>
        /// The handle is null from the public constructor until AttachToGroup, and again after
        /// Dispose. ThrowIfDisposedOrUninitialized treats a null handle as uninitialized.
        /// </summary>
        private ChannelHandle handle;
        private TdmsChannelGroup group;
        /// <summary>
        /// The path stays empty for a standalone channel. Property objects and
        /// CreateChannelFullName receive it.
        /// </summary>
        private string filePath = string.Empty;
        private PropertyCache propertyCache;
        /// <summary>
        /// SetLinkedChannel sets this field and GetLinkedChannel returns it. AttachToGroup clears
        /// it.
        /// </summary>
        private TdmsChannel linkedChannel;
        /// <summary>
        /// Dispose sets this flag before the handle is released. Most members test it before the
        /// handle, so a disposed channel throws ChannelDisposed rather than ChannelNotInitialized.
        /// </summary>
        private bool disposed;

        /// <summary>
        /// This overload and the next chain with empty strings, so an omitted description or unit
        /// string becomes "" and never null.
        /// </summary>
        public TdmsChannel(string name, TdmsDataType dataType) : this(name, dataType, "") {
        }

        public TdmsChannel(string name, TdmsDataType dataType, string description) : this(name, dataType, description, "") {
        }

        /// <summary>
        /// Arguments are checked in order: name null, name empty, data type, description, then unit
        /// string. No field is assigned until every check passes.
        /// </summary>
        public TdmsChannel(string name, TdmsDataType dataType, string description, string unitString) {
            lock (SyncLock.SyncRoot) {
                new TdmsLicenser();
                if (name == null) {
                    throw ExceptionBuilderBase.ArgumentNull("name");
                }
                if (name.Length == 0) {
                    throw ExceptionBuilderBase.EmptyString("name");
                }
                TdmsDataType fullType;
                // The stored type is the converted fullType, not the argument. The call fails if
                // the conversion fails or the result is not a defined TdmsDataType member, and the
                // exception then reports the caller's original value.
                if (!TdmsDataAccessor.ConvertToFullType(dataType, out fullType) || !Enum.IsDefined(typeof(TdmsDataType), fullType)) {
                    throw ExceptionBuilderBase.InvalidEnumArgument("dataType", (int)dataType, typeof(TdmsDataType));
                }
                if (description == null) {
                    throw ExceptionBuilderBase.ArgumentNull("description");
                }
                if (unitString == null) {
                    throw ExceptionBuilderBase.ArgumentNull("unitString");
                }
                internalName = name;
                channelDataType = fullType;
                channelDescription = description;
                channelUnitString = unitString;
                // The cache is built even without a handle. GetStringPropertyValue does not
                // consult it until the channel is attached.
                propertyCache = new PropertyCache(this);
            }
        }

        /// <summary>
        /// Wraps a channel that already exists in a file, with no argument checks and no lock. If a
        /// name, description or unit property is absent or not stored as a string, the matching
        /// field keeps its default of null.
        /// </summary>
        internal TdmsChannel(string filePath, TdmsChannelGroup group, ChannelHandle handle) {
            this.filePath = filePath;
            this.group = group;
            this.handle = handle;
            propertyCache = new PropertyCache(this);
            // The type test comes before the read, so a name property stored as another type is
            // never read into a string field.
            if (propertyCache.HasProperty(NamePropertyName) && TdmsDataAccessor.GetChannelPropertyType(this.handle, NamePropertyName) == TdmsPropertyDataType.String) {
                TdmsDataAccessor.GetChannelProperty(this.handle, NamePropertyName, out internalName);
            }
            if (propertyCache.HasProperty(DescriptionPropertyName) && TdmsDataAccessor.GetChannelPropertyType(this.handle, DescriptionPropertyName) == TdmsPropertyDataType.String) {
                TdmsDataAccessor.GetChannelProperty(this.handle, DescriptionPropertyName, out channelDescription);
            }
            if (propertyCache.HasProperty(UnitStringPropertyName) && TdmsDataAccessor.GetChannelPropertyType(this.handle, UnitStringPropertyName) == TdmsPropertyDataType.String) {
                TdmsDataAccessor.GetChannelProperty(this.handle, UnitStringPropertyName, out channelUnitString);
            }
            // The data type comes from the handle as stored, without the full-type conversion or
            // the enum check the public constructor applies.
            channelDataType = TdmsDataAccessor.GetDataType(handle);
        }

        /// <summary>
        /// Requires a channel that is not disposed and not yet in a group; a non-null handle marks
        /// membership. The new channel in the file is created from the values held in the fields.
        /// </summary>
        internal void AttachToGroup(string filePath, TdmsChannelGroup group) {
            if (disposed) {
                throw ExceptionBuilder.ChannelDisposed();
            }
            if (handle != null) {
                throw ExceptionBuilder.ChannelAlreadyMemberOfChannelGroup();
            }
            this.filePath = filePath;
            this.group = group;
            // From here on the handle is non-null. Name, Description and UnitString then read from
            // the file instead of the fields.
            handle = TdmsChannelHelper.AddChannel(this.group.Handle, channelDataType, internalName, channelDescription, channelUnitString);
            // The parent file is saved if auto save is on, now that it holds the new channel. Any
            // earlier link is then cleared.
            this.group.FlushParentFile();
            linkedChannel = null;
        }

        /// <summary>
        /// Guards members that need a live handle. Disposal is tested first, so that error wins on
        /// a channel that is both disposed and unattached.
        /// </summary>
        private void ThrowIfDisposedOrUninitialized() {
            if (disposed) {
                throw ExceptionBuilder.ChannelDisposed();
            }
            if (handle == null) {
                throw ExceptionBuilder.ChannelNotInitialized();
            }
        }

        public TdmsPropertyCollection GetProperties() {
            lock (SyncLock.SyncRoot) {
                ThrowIfDisposedOrUninitialized();
                return new TdmsPropertyCollection(filePath, this);
            }
        }

        /// <summary>
        /// The TdmsProperty constructor receives the arguments as given. SaveToChannel then writes
        /// the property through this channel, so the property is returned already stored.
        /// </summary>
        public TdmsProperty AddProperty(string name, TdmsPropertyDataType dataType, object value) {
            lock (SyncLock.SyncRoot) {
                ThrowIfDisposedOrUninitialized();
                TdmsProperty property = new TdmsProperty(name, dataType, value);
                property.SaveToChannel(filePath, this);
                return property;
            }
        }

        public void AddProperty(TdmsProperty property) {
            lock (SyncLock.SyncRoot) {
                ThrowIfDisposedOrUninitialized();
                if (property == null) {
                    throw ExceptionBuilderBase.ArgumentNull("property");
                }
                // A property that already has a Parent belongs to an object. It cannot be added a
                // second time here or anywhere else.
                if (property.Parent != null) {
                    throw ExceptionBuilder.PropertyAlreadyMember();
                }
                property.SaveToChannel(filePath, this);
            }
        }

        public TdmsProperty GetProperty(string name) {
            lock (SyncLock.SyncRoot) {
                ThrowIfDisposedOrUninitialized();
                if (name == null) {
                    throw ExceptionBuilderBase.ArgumentNull("name");
                }
                // The cache answers first. Only when it says no is the file asked through the
                // handle. An absent property gives null, not an exception.
                bool exists = propertyCache.HasProperty(name);
                if (!exists) {
                    exists = TdmsDataAccessor.ChannelPropertyExists(handle, name);
                }
                TdmsProperty property = null;
                if (exists) {
                    property = new TdmsProperty(filePath, this, name);
                }
                return property;
            }
        }

        /// <summary>
        /// A second call does no harm: the first call left the handle null, so Dispose(bool) skips
        /// everything.
        /// </summary>
        public void Dispose() {
            disposed = true;
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// A present handle is always closed. Only when disposing is true, which is what Dispose
        /// passes, is the handle also disposed and the handle and group cleared.
        /// </summary>
        private void Dispose(bool disposing) {
            lock (SyncLock.SyncRoot) {
                if (handle != null) {
                    handle.Close();
                    if (disposing) {
                        handle.Dispose();
                        handle = null;
                        group = null;
                    }
                }
            }
        }

        /// <summary>
        /// The group name is read from the group's name property, or is empty if that property is
        /// absent. It is joined with the file path and the current Name. This needs an attached
        /// channel.
        /// </summary>
        internal string FullName {
            get {
                ThrowIfDisposedOrUninitialized();
                string groupName = string.Empty;
                if (group.HasProperty(NamePropertyName)) {
                    TdmsChannelHelper.GetStringProperty(group.Handle, NamePropertyName, out groupName);
                }
                return TdmsDataConverter.CreateChannelFullName(filePath, groupName, Name);
            }
        }

        internal string InternalName {
            get {
                return internalName;
            }
        }

        /// <summary>
        /// Returns null for a channel not yet attached. Unlike most members, it takes no lock.
        /// </summary>
        public TdmsChannelGroup Parent {
            get {
                if (disposed) {
                    throw ExceptionBuilder.ChannelDisposed();
                }
                return group;
            }
        }

        /// <summary>
        /// While unattached, the getter returns the field. Once attached, it reads the file
        /// property, which gives "" if that property is missing or not a string. See
        /// GetStringPropertyValue.
        /// </summary>
        public string Name {
            get {
                lock (SyncLock.SyncRoot) {
                    return GetStringPropertyValue(NamePropertyName);
                }
            }
            set {
                lock (SyncLock.SyncRoot) {
                    SetStringPropertyValue(value, NamePropertyName);
                }
            }
        }

        public string Description {
            get {
                lock (SyncLock.SyncRoot) {
                    return GetStringPropertyValue(DescriptionPropertyName);
                }
            }
            set {
                lock (SyncLock.SyncRoot) {
                    SetStringPropertyValue(value, DescriptionPropertyName);
                }
            }
        }

        public string UnitString {
            get {
                lock (SyncLock.SyncRoot) {
                    return GetStringPropertyValue(UnitStringPropertyName);
                }
            }
            set {
                lock (SyncLock.SyncRoot) {
                    SetStringPropertyValue(value, UnitStringPropertyName);
                }
            }
        }

        /// <summary>
        /// Returns the stored full type without a handle, so it also works on an unattached
        /// channel. GetDataType, by contrast, needs a handle.
        /// </summary>
        public TdmsDataType TdmsDataType {
            get {
                if (disposed) {
                    throw ExceptionBuilder.ChannelDisposed();
                }
                return channelDataType;
            }
        }

        /// <summary>
        /// Performs no checks and may return null on an unattached or disposed channel.
        /// </summary>
        internal ChannelHandle Handle {
            get {
                return handle;
            }
        }

        /// <summary>
        /// Delegates to the group, so it needs a non-null group, meaning an attached channel.
        /// </summary>
        internal void FlushParentFile() {
            group.FlushParentFile();
        }

        /// <summary>
        /// Passes the flag to the group's SaveParentFile, the same call AppendDataCore makes after
        /// each write.
        /// </summary>
        internal void SetGroupAutoSave(bool save) {
            group.SaveParentFile(save);
        }

        /// <summary>
        /// An internal twin of TdmsDataType without the disposal check.
        /// </summary>
        internal TdmsDataType DataType {
            get {
                return channelDataType;
            }
        }

        internal void SetLinkedChannel(TdmsChannel channel) {
            linkedChannel = channel;
        }

        internal TdmsChannel GetLinkedChannel() {
            return linkedChannel;
        }

        /// <summary>
        /// The count comes from the handle as a ulong and is converted to long.
        /// </summary>
        public long DataCount {
            get {
                lock (SyncLock.SyncRoot) {
                    ThrowIfDisposedOrUninitialized();
                    return (long)TdmsDataAccessor.GetDataValueCount(handle);
                }
            }
        }

        /// <summary>
        /// Maps the channel type to the element type of the boxed values. DateTime maps to
        /// PrecisionDateTime, although GetData&lt;DateTime&gt; is also accepted for such channels.
        /// </summary>
        public Type GetDataType() {
            lock (SyncLock.SyncRoot) {
                ThrowIfDisposedOrUninitialized();
                switch (channelDataType) {
                    case TdmsDataType.UInt8:
                        return typeof(byte);
                    case TdmsDataType.Int8:
                        return typeof(sbyte);
                    case TdmsDataType.UInt16:
                        return typeof(ushort);
                    case TdmsDataType.Int16:
                        return typeof(short);
                    case TdmsDataType.UInt32:
                        return typeof(uint);
                    case TdmsDataType.Int32:
                        return typeof(int);
                    case TdmsDataType.UInt64:
                        return typeof(ulong);
                    case TdmsDataType.Int64:
                        return typeof(long);
                    case TdmsDataType.Float:
                        return typeof(float);
                    case TdmsDataType.Double:
                        return typeof(double);
                    case TdmsDataType.String:
                        return typeof(string);
                    case TdmsDataType.Boolean:
                        return typeof(bool);
                    case TdmsDataType.DateTime:
                        return typeof(PrecisionDateTime);
                    default:
                        throw ExceptionBuilder.UnsupportedTdmsDataType();
                }
            }
        }

        /// <summary>
        /// Reads the whole channel. The count passed is ignored because readAll replaces it with
        /// the stored value count.
        /// </summary>
        public object[] GetData() {
            lock (SyncLock.SyncRoot) {
                return GetDataObjects(0ul, 0, true);
            }
        }

        /// <summary>
        /// A negative index is rejected before the cast to ulong, which would otherwise turn -1
        /// into ulong.MaxValue.
        /// </summary>
        public object[] GetData(int index, int count) {
            lock (SyncLock.SyncRoot) {
                if (index < 0) {
                    throw ExceptionBuilder.DataIndexOutOfRange();
                }
                return GetDataObjects((ulong)index, count, false);
            }
        }

        public object[] GetData(long index, int count) {
            lock (SyncLock.SyncRoot) {
                if (index < 0L) {
                    throw ExceptionBuilder.DataIndexOutOfRange();
                }
                return GetDataObjects((ulong)index, count, false);
            }
        }

        /// <summary>
        /// ulong parameters are not CLS-compliant. The int and long overloads offer the same read
        /// to other callers.
        /// </summary>
        [CLSCompliant(false)]
        public object[] GetData(ulong index, int count) {
            lock (SyncLock.SyncRoot) {
                return GetDataObjects(index, count, false);
            }
        }

        /// <summary>
        /// Checks run in this order: count sign, disposal and attachment, empty channel, readAll,
        /// index, then end of range. The typed values are then copied into an object array.
        /// </summary>
        private object[] GetDataObjects(ulong index, int count, bool readAll) {
            if (count < 0) {
                throw ExceptionBuilder.DataCountOutOfRange();
            }
            ThrowIfDisposedOrUninitialized();
            ulong valueCount = TdmsDataAccessor.GetDataValueCount(handle);
            // An empty channel returns an empty array before any index check. For example,
            // GetData(5, 3) on a channel with no values does not throw.
            if (valueCount == 0ul) {
                return new object[0];
            }
            if (readAll) {
                count = (int)valueCount;
            }
            // An index equal to the value count throws even when count is 0. With 10 values,
            // GetData(10, 0) throws here, whereas GetData<T>(10, 0) returns an empty array.
            if (index >= valueCount) {
                throw ExceptionBuilder.DataIndexOutOfRange();
            }
            // The end of the range must not pass the value count. With 10 values, index 8 and
            // count 2 reads values 8 and 9, while index 8 and count 3 gives 11 > 10 and throws
            // DataCountOutOfRange.
            if ((ulong)((long)index + count) > valueCount) {
                throw ExceptionBuilder.DataCountOutOfRange();
            }
            object[] result = new object[count];
            Array values;
            // Each branch calls the public generic overload. The lock is re-entered on the same
            // thread, and GetDataCore repeats the range checks.
            switch (channelDataType) {
                case TdmsDataType.UInt8:
                    values = GetData<byte>(index, count);
                    break;
                case TdmsDataType.Int8:
                    values = GetData<sbyte>(index, count);
                    break;
                case TdmsDataType.UInt16:
                    values = GetData<ushort>(index, count);
                    break;
                case TdmsDataType.Int16:
                    values = GetData<short>(index, count);
                    break;
                case TdmsDataType.UInt32:
                    values = GetData<uint>(index, count);
                    break;
                case TdmsDataType.Int32:
                    values = GetData<int>(index, count);
                    break;
                case TdmsDataType.UInt64:
                    values = GetData<ulong>(index, count);
                    break;
                case TdmsDataType.Int64:
                    values = GetData<long>(index, count);
                    break;
                case TdmsDataType.Float:
                    values = GetData<float>(index, count);
                    break;
                case TdmsDataType.Double:
                    values = GetData<double>(index, count);
                    break;
                case TdmsDataType.String:
                    values = GetData<string>(index, count);
                    break;
                case TdmsDataType.Boolean:
                    values = GetData<bool>(index, count);
                    break;
                case TdmsDataType.DateTime:
                    values = GetData<PrecisionDateTime>(index, count);
                    break;
                default:
                    throw ExceptionBuilder.UnsupportedTdmsDataType();
            }
            // Array.Copy boxes each value-type element into the object array.
            Array.Copy(values, result, count);
            return result;
        }

        public TData[] GetData<TData>() {
            lock (SyncLock.SyncRoot) {
                return GetDataCore<TData>(0ul, 0, true);
            }
        }

        public TData[] GetData<TData>(int index, int count) {
            lock (SyncLock.SyncRoot) {
                if (index < 0) {
                    throw ExceptionBuilder.DataIndexOutOfRange();
                }
                return GetDataCore<TData>((ulong)index, count, false);
            }
        }

        public TData[] GetData<TData>(long index, int count) {
            lock (SyncLock.SyncRoot) {
                if (index < 0L) {
                    throw ExceptionBuilder.DataIndexOutOfRange();
                }
                return GetDataCore<TData>((ulong)index, count, false);
            }
        }

        [CLSCompliant(false)]
        public TData[] GetData<TData>(ulong index, int count) {
            lock (SyncLock.SyncRoot) {
                return GetDataCore<TData>(index, count, false);
            }
        }

        /// <summary>
        /// Works like GetDataObjects, but it holds the requested count as a uint, and a count of 0
        /// returns an empty array before the index is checked.
        /// </summary>
        private TData[] GetDataCore<TData>(ulong index, int count, bool readAll) {
            if (count < 0) {
                throw ExceptionBuilder.DataCountOutOfRange();
            }
            ThrowIfDisposedOrUninitialized();
            ulong valueCount = TdmsDataAccessor.GetDataValueCount(handle);
            // The count was checked to be non-negative above, so this cast keeps its value.
            uint requested = (uint)count;
            if (readAll) {
                // When reading all, the request is capped at uint.MaxValue, because the reader
                // takes a uint count.
                if (valueCount > uint.MaxValue) {
                    requested = uint.MaxValue;
                } else {
                    requested = (uint)valueCount;
                }
            }
            if (valueCount == 0ul || requested == 0u) {
                return new TData[0];
            }
            if (index >= valueCount) {
                throw ExceptionBuilder.DataIndexOutOfRange();
            }
            // Both operands are ulong here. With 10 values, index 7 and requested 4 gives 11 > 10
            // and throws.
            if (index + requested > valueCount) {
                throw ExceptionBuilder.DataCountOutOfRange();
            }
            // The requested type must equal the channel's element type exactly; no conversion is
            // attempted. For example, GetData<int> on an Int16 channel throws
            // MethodTypeDoesNotMatchChannelDataType.
            Type requestedType = typeof(TData);
            switch (channelDataType) {
                case TdmsDataType.UInt8: {
                    EnsureType(requestedType, typeof(byte));
                    // The count actually read is chunk, not requested, so the length of the
                    // returned array comes from GetChunkSampleCount. Its last argument grows with
                    // the element type: 1 here, 2 for 16-bit, 4 for 32-bit and float, 8 for 64-bit
                    // and double, IntPtr.Size for strings, and 16 for DateTime.
                    int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, 1);
                    byte[] values;
                    TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, out values);
                    // The cast through object is valid because the EnsureType check above proved
                    // that TData is byte.
                    return (TData[])(object)values;
                }
                case TdmsDataType.Int8: {
                    EnsureType(requestedType, typeof(sbyte));
                    int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, 1);
                    sbyte[] values;
                    TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, out values);
                    return (TData[])(object)values;
                }
                case TdmsDataType.Int16: {
                    EnsureType(requestedType, typeof(short));
                    int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, 2);
                    short[] values;
                    TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, out values);
                    return (TData[])(object)values;
                }
                case TdmsDataType.UInt16: {
                    EnsureType(requestedType, typeof(ushort));
                    int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, 2);
                    ushort[] values;
                    TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, out values);
                    return (TData[])(object)values;
                }
                case TdmsDataType.Int32: {
                    EnsureType(requestedType, typeof(int));
                    int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, 4);
                    int[] values;
                    TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, out values);
                    return (TData[])(object)values;
                }
                case TdmsDataType.UInt32: {
                    EnsureType(requestedType, typeof(uint));
                    int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, 4);
                    uint[] values;
                    TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, out values);
                    return (TData[])(object)values;
                }
                case TdmsDataType.Int64: {
                    EnsureType(requestedType, typeof(long));
                    int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, 8);
                    long[] values;
                    TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, out values);
                    return (TData[])(object)values;
                }
                case TdmsDataType.UInt64: {
                    EnsureType(requestedType, typeof(ulong));
                    int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, 8);
                    ulong[] values;
                    TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, out values);
                    return (TData[])(object)values;
                }
                case TdmsDataType.Float: {
                    EnsureType(requestedType, typeof(float));
                    int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, 4);
                    float[] values;
                    TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, out values);
                    return (TData[])(object)values;
                }
                case TdmsDataType.Double: {
                    EnsureType(requestedType, typeof(double));
                    int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, 8);
                    double[] values;
                    TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, out values);
                    return (TData[])(object)values;
                }
                case TdmsDataType.String: {
                    EnsureType(requestedType, typeof(string));
                    int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, IntPtr.Size);
                    string[] values;
                    TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, out values);
                    return (TData[])(object)values;
                }
                case TdmsDataType.Boolean: {
                    EnsureType(requestedType, typeof(bool));
                    int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, 1);
                    bool[] values;
                    TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, out values);
                    return (TData[])(object)values;
                }
                case TdmsDataType.DateTime: {
                    // A DateTime channel serves both DateTime and PrecisionDateTime. The
                    // DateTimeKind comes from the file that owns this channel's group.
                    if (requestedType == typeof(DateTime)) {
                        int chunk = TdmsDataConverter.GetChunkSampleCount(1, requested, 16);
                        DateTime[] values;
                        TdmsDataAccessor.GetDataValues(handle, index, (uint)chunk, Parent.Parent.DateTimeKind, out values);
                        return (TData[])(object)values;
                    }
                    if (requestedType == typeof(PrecisionDateTime)) {
                        PrecisionDateTime[] values;
                        // The PrecisionDateTime branch passes requested straight through, with no
                        // chunk computation.
                        TdmsDataAccessor.GetDataValues(handle, index, requested, Parent.Parent.DateTimeKind, out values);
                        return (TData[])(object)values;
                    }
                    throw ExceptionBuilder.MethodTypeDoesNotMatchChannelDataType();
                }
                default:
                    throw ExceptionBuilder.UnsupportedTdmsDataType();
            }
        }

        /// <summary>
        /// Compares types by equality, so only the exact element type passes.
        /// </summary>
        private static void EnsureType(Type requestedType, Type channelType) {
            if (requestedType != channelType) {
                throw ExceptionBuilder.MethodTypeDoesNotMatchChannelDataType();
            }
        }

        /// <summary>
        /// Wraps the single value in a one-element array. The null test through object only matters
        /// for reference types, since a boxed value type is never null.
        /// </summary>
        public void AppendData<TData>(TData data) {
            lock (SyncLock.SyncRoot) {
                ThrowIfDisposedOrUninitialized();
                if ((object)data == null) {
                    throw ExceptionBuilderBase.ArgumentNull("data");
                }
                AppendDataCore(TdmsSaveFile.UseGlobalAutoSaveValue, new TData[] { data });
            }
        }

        public void AppendData<TData>(TData data, TdmsSaveFile saveFile) {
            lock (SyncLock.SyncRoot) {
                ThrowIfDisposedOrUninitialized();
                if ((object)data == null) {
                    throw ExceptionBuilderBase.ArgumentNull("data");
                }
                // Enum.IsDefined rejects a value cast from an integer that has no name in
                // TdmsSaveFile.
                if (!Enum.IsDefined(typeof(TdmsSaveFile), saveFile)) {
                    throw ExceptionBuilderBase.InvalidEnumArgument("saveFile", (int)saveFile, typeof(TdmsSaveFile));
                }
                AppendDataCore(saveFile, new TData[] { data });
            }
        }

        /// <summary>
        /// An empty array is not rejected here. It is passed on to AppendDataCore unchanged.
        /// </summary>
        public void AppendData<TData>(TData[] data) {
            lock (SyncLock.SyncRoot) {
                ThrowIfDisposedOrUninitialized();
                if (data == null) {
                    throw ExceptionBuilderBase.ArgumentNull("data");
                }
                AppendDataCore(TdmsSaveFile.UseGlobalAutoSaveValue, data);
            }
        }

        public void AppendData<TData>(TData[] data, TdmsSaveFile saveFile) {
            lock (SyncLock.SyncRoot) {
                ThrowIfDisposedOrUninitialized();
                if (data == null) {
                    throw ExceptionBuilderBase.ArgumentNull("data");
                }
                if (!Enum.IsDefined(typeof(TdmsSaveFile), saveFile)) {
                    throw ExceptionBuilderBase.InvalidEnumArgument("saveFile", (int)saveFile, typeof(TdmsSaveFile));
                }
                AppendDataCore(saveFile, data);
            }
        }

        /// <summary>
        /// A disposed channel throws. An unattached channel shows its fields, while an attached one
        /// reads Name from the file.
        /// </summary>
        public override string ToString() {
            lock (SyncLock.SyncRoot) {
                if (disposed) {
                    throw ExceptionBuilder.ChannelDisposed();
                }
                if (handle == null) {
                    return string.Format(CultureInfo.InvariantCulture, "{0}: Name={1}, TdmsDataType={2}", GetType().Name, internalName, channelDataType);
                }
                return string.Format(CultureInfo.InvariantCulture, "{0}: Name={1}, TdmsDataType={2}", GetType().Name, Name, TdmsDataType);
            }
        }

        /// <summary>
        /// Callers have already checked disposal, attachment, null data and the save option. The
        /// element type is checked before anything is written, so a mismatch writes nothing.
        /// </summary>
        private void AppendDataCore<TData>(TdmsSaveFile saveFile, params TData[] data) {
            Type dataType = typeof(TData);
            // The initial value covers any saveFile outside the three cases in the switch. The
            // public overloads reject such values anyway.
            bool save = group.Parent.AutoSave;
            switch (saveFile) {
                case TdmsSaveFile.UseGlobalAutoSaveValue:
                    save = group.Parent.AutoSave;
                    break;
                case TdmsSaveFile.SaveFile:
                    save = true;
                    break;
                case TdmsSaveFile.DoNotSaveFile:
                    save = false;
                    break;
            }
            switch (channelDataType) {
                case TdmsDataType.UInt8:
                    EnsureType(dataType, typeof(byte));
                    TdmsDataAccessor.AppendDataValues(handle, (byte[])(object)data, save);
                    break;
                case TdmsDataType.Int8:
                    EnsureType(dataType, typeof(sbyte));
                    TdmsDataAccessor.AppendDataValues(handle, (sbyte[])(object)data, save);
                    break;
                case TdmsDataType.UInt16:
                    EnsureType(dataType, typeof(ushort));
                    TdmsDataAccessor.AppendDataValues(handle, (ushort[])(object)data, save);
                    break;
                case TdmsDataType.Int16:
                    EnsureType(dataType, typeof(short));
                    TdmsDataAccessor.AppendDataValues(handle, (short[])(object)data, save);
                    break;
                case TdmsDataType.UInt32:
                    EnsureType(dataType, typeof(uint));
                    TdmsDataAccessor.AppendDataValues(handle, (uint[])(object)data, save);
                    break;
                case TdmsDataType.Int32:
                    EnsureType(dataType, typeof(int));
                    TdmsDataAccessor.AppendDataValues(handle, (int[])(object)data, save);
                    break;
                case TdmsDataType.UInt64:
                    EnsureType(dataType, typeof(ulong));
                    TdmsDataAccessor.AppendDataValues(handle, (ulong[])(object)data, save);
                    break;
                case TdmsDataType.Int64:
                    EnsureType(dataType, typeof(long));
                    TdmsDataAccessor.AppendDataValues(handle, (long[])(object)data, save);
                    break;
                case TdmsDataType.Float:
                    EnsureType(dataType, typeof(float));
                    TdmsDataAccessor.AppendDataValues(handle, (float[])(object)data, save);
                    break;
                case TdmsDataType.Double:
                    EnsureType(dataType, typeof(double));
                    TdmsDataAccessor.AppendDataValues(handle, (double[])(object)data, save);
                    break;
                case TdmsDataType.String:
                    EnsureType(dataType, typeof(string));
                    TdmsDataAccessor.AppendDataValues(handle, (string[])(object)data, save);
                    break;
                case TdmsDataType.Boolean:
                    EnsureType(dataType, typeof(bool));
                    TdmsDataAccessor.AppendDataValues(handle, (bool[])(object)data, save);
                    break;
                case TdmsDataType.DateTime:
                    // A DateTime channel accepts both DateTime and PrecisionDateTime arrays. Any
                    // other element type throws.
                    if (dataType == typeof(DateTime)) {
                        TdmsDataAccessor.AppendDataValues(handle, (DateTime[])(object)data, save);
                    } else if (dataType == typeof(PrecisionDateTime)) {
                        TdmsDataAccessor.AppendDataValues(handle, (PrecisionDateTime[])(object)data, save);
                    } else {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchChannelDataType();
                    }
                    break;
                default:
                    throw ExceptionBuilder.UnsupportedTdmsDataType();
            }
            // Runs only after a successful append, because an exception thrown above skips the
            // save.
            group.SaveParentFile(save);
        }

        /// <summary>
        /// Consults only the cache. GetProperty, by contrast, also asks the file.
        /// </summary>
        internal bool HasProperty(string name) {
            return propertyCache.HasProperty(name);
        }

        /// <summary>
        /// An unattached channel answers from its fields, and an unknown key throws
        /// ChannelNotInitialized. An attached channel reads from the file.
        /// </summary>
        private string GetStringPropertyValue(string propertyName) {
            if (disposed) {
                throw ExceptionBuilder.ChannelDisposed();
            }
            if (handle == null) {
                if (propertyName == NamePropertyName) {
                    return internalName;
                }
                if (propertyName == DescriptionPropertyName) {
                    return channelDescription;
                }
                if (propertyName == UnitStringPropertyName) {
                    return channelUnitString;
                }
                throw ExceptionBuilder.ChannelNotInitialized();
            }
            string value = string.Empty;
            // When the property is missing or not a string, the result is "". An attached channel
            // whose file name is not a string therefore reports an empty Name, even if
            // internalName holds a value.
            if (propertyCache.HasProperty(propertyName) && TdmsDataAccessor.GetChannelPropertyType(handle, propertyName) == TdmsPropertyDataType.String) {
                TdmsDataAccessor.GetChannelProperty(handle, propertyName, out value);
            }
            return value;
        }

        /// <summary>
        /// The field is always updated, so a later attach uses the new value. The file is written,
        /// and the parent file flushed, only while the channel is attached.
        /// </summary>
        private void SetStringPropertyValue(string value, string propertyName) {
            // The null test comes before the disposal test. A null value on a disposed channel
            // therefore throws ArgumentNull.
            if (value == null) {
                throw ExceptionBuilderBase.ArgumentNull("value");
            }
            if (disposed) {
                throw ExceptionBuilder.ChannelDisposed();
            }
            if (propertyName == NamePropertyName) {
                internalName = value;
            } else if (propertyName == DescriptionPropertyName) {
                channelDescription = value;
            } else if (propertyName == UnitStringPropertyName) {
                channelUnitString = value;
            } else {
                // Only the three constants reach this method, so this branch throws for any other
                // key.
                throw ExceptionBuilder.ChannelNotInitialized();
            }
            if (handle != null) {
                TdmsDataAccessor.SetChannelProperty(handle, propertyName, value);
                group.FlushParentFile();
            }
        }

        /// <summary>
        /// The explicit members forward to the public ones and so keep their locking and checks.
        /// </summary>
        string ITdmsContainerObject.Description {
            get {
                return Description;
            }
        }

        TdmsPropertyCollection ITdmsContainerObject.GetProperties() {
            return GetProperties();
        }

        /// <summary>
        /// A new empty array is returned on each call, because a channel holds no child objects.
        /// </summary>
        IEnumerable<ITdmsContainerObject> ITdmsContainerObject.GetChildren() {
            return new ITdmsContainerObject[0];
        }

        string ITdmsObject.Name {
            get {
                return Name;
            }
        }

        ITdmsContainerObject ITdmsObject.Parent {
            get {
                return Parent;
            }
        }
    }
}
