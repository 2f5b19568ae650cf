namespace NationalInstruments.Tdms
{
    using System;
    using System.Globalization;
    using NationalInstruments.Restricted;
    using NationalInstruments.Tdms.Internal;

    /// <summary>
    /// Represents a TDMS property.
    /// </summary>
    public sealed class TdmsProperty : ITdmsObject
    {
        /// <summary>
        /// Key of the string property on a channel group or channel whose value, when present and
        /// typed as String, supplies that level's segment of the full property name.
        /// </summary>
        private const string NameProperty = "name";

        /// <summary>
        /// Holds the name given to the public constructor, or the name passed by an internal
        /// constructor. It is also what Name returns and the key used for every read and write
        /// against the file handle.
        /// </summary>
        private string _name = string.Empty;
        /// <summary>
        /// Set only when the property becomes a member; FullName passes it to
        /// CreatePropertyFullName as the first segment.
        /// </summary>
        private string _path = string.Empty;
        private ITdmsContainerObject _container;
        /// <summary>
        /// Chooses which handle family and helper class every read, write and name build uses. It
        /// is assigned together with _container, and the casts below rely on the two matching.
        /// </summary>
        private PropertyOwnerKind _scope;
        private TdmsPropertyDataType _dataType;
        /// <summary>
        /// Holds the caller's value only until the property is saved to an owner. After that, reads
        /// go through the owner's handle, and SetValue does not change this field.
        /// </summary>
        private object _value;
        /// <summary>
        /// True once the property is attached to a file, group or channel. Everything that touches
        /// the owner's handle checks it first, and the save path refuses to attach a property
        /// twice.
        /// </summary>
        private bool _isMember;

        #region Construction
        /// <summary>
        /// Initializes a new instance of TdmsProperty with the specified name, data type, and value.
        /// </summary>
        /// <param name="name">
        /// The name of the new property.
        /// </param>
        /// <param name="dataType">
        /// The TDMS data type of the new property.
        /// </param>
        /// <param name="value">
        /// The value of the new property.
        /// </param>
        /// <exception cref="System.ArgumentNullException">
        /// Thrown if name is NULL. Also thrown if <paramref name="value"/> is NULL.
        /// </exception>
        /// <exception cref="System.ArgumentException">
        /// If name is an empty string.
        /// </exception>
        /// <exception cref="System.ArgumentOutOfRangeException">
        /// If <paramref name="dataType"/> is unrecognized. This indicates
        /// that the property tried to pass in an invalid PropertyDataType
        /// in a case where dataType is cast to its enumeration type from 
        /// a non-enumeration type.
        /// </exception>
        /// <exception cref="System.ArgumentException"> 
        /// If the .Net representation of <paramref name="value"/> is not
        /// equivalent to the TDMS property type represented by <paramref name="dataType"/>.
        /// </exception>
        /// <remarks>
        /// NOTE: Uninitialized TdmsProperty objects do not keep track of their Parent!!
        /// Thus, any instance members that rely on Parent must be used only on a
        /// TdmsProperty that is already initialized.
        /// </remarks>
        public TdmsProperty(string name, TdmsPropertyDataType dataType, object value)
        {
            // Validation runs under the shared library-wide lock, the same one taken by the reads
            // and writes below.
            lock (SyncLock.SyncRoot)
            {
                // The instance is discarded; only the effect of constructing it matters, and it
                // runs before any argument is checked.
                new TdmsLicenser();

                if (name == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("name");
                }

                if (name.Length == 0)
                {
                    throw ExceptionBuilderBase.EmptyString("name");
                }

                // The caller's enum value may be widened first. Both a failed conversion and a
                // converted value outside the defined members are reported against the original
                // dataType.
                TdmsPropertyDataType tdmsPropertyDataType;
                if (!TdmsDataAccessor.ConvertToFullType(dataType, out tdmsPropertyDataType)
                    || !Enum.IsDefined(typeof(TdmsPropertyDataType), tdmsPropertyDataType))
                {
                    throw ExceptionBuilderBase.InvalidEnumArgument("dataType", (int)dataType, typeof(TdmsPropertyDataType));
                }

                // Value is checked after the type so that an invalid dataType is reported first,
                // even when value is also null.
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }

                // Requires an exact runtime match, for example a boxed int for Int32. A long
                // holding a small number is still rejected. DateTime accepts either DateTime or
                // PrecisionDateTime.
                ValidateTypes(value.GetType(), tdmsPropertyDataType);
            
                // No scope or container is recorded, so this object stays unattached until one of
                // the Save methods is called.
                _name = name;
                _dataType = tdmsPropertyDataType;
                _value = value;
            }
        }

        /// <summary>
        /// Loading path for a property already in the file. The type is queried from the native
        /// file by name, and the instance is marked as a member at once, so it can never be saved
        /// again.
        /// </summary>
        internal TdmsProperty(string path, TdmsFile tdmsFile, string name)
        {
            Initialize(path, tdmsFile, name);
            _scope = PropertyOwnerKind.File;
            _dataType = FileOperations.GetFilePropertyType(tdmsFile.Handle, _name);
        }

        /// <summary>
        /// Same as above, but the caller already knows the type, which skips the native lookup.
        /// </summary>
        internal TdmsProperty(string path, TdmsFile tdmsFile, string name, TdmsPropertyDataType dataType)
        {
            Initialize(path, tdmsFile, name);
            _scope = PropertyOwnerKind.File;
            _dataType = dataType;
        }

        internal TdmsProperty(string path, TdmsChannelGroup tdmsChannelGroup, string name)
        {
            Initialize(path, tdmsChannelGroup, name);
            _scope = PropertyOwnerKind.ChannelGroup;
            _dataType = TdmsChannelHelper.GetChannelGroupPropertyType(tdmsChannelGroup.Handle, _name);
        }

        internal TdmsProperty(string path, TdmsChannelGroup tdmsChannelGroup, string name, TdmsPropertyDataType dataType)
        {
            Initialize(path, tdmsChannelGroup, name);
            _scope = PropertyOwnerKind.ChannelGroup;
            _dataType = dataType;
        }

        internal TdmsProperty(string path, TdmsChannel tdmsChannel, string name)
        {
            Initialize(path, tdmsChannel, name);
            _scope = PropertyOwnerKind.Channel;
            _dataType = TdmsDataAccessor.GetChannelPropertyType(tdmsChannel.Handle, _name);
        }

        internal TdmsProperty(string path, TdmsChannel tdmsChannel, string name, TdmsPropertyDataType dataType)
        {
            Initialize(path, tdmsChannel, name);
            _scope = PropertyOwnerKind.Channel;
            _dataType = dataType;
        }
        #endregion Construction

        #region Instance Methods
        /// <summary>
        /// Attaches a free-standing property to a file and writes its buffered value. Initialize
        /// runs first and throws if the property is already a member, so a property belongs to at
        /// most one owner.
        /// </summary>
        internal void SaveToFile(string path, TdmsFile tdmsFile)
        {
            Initialize(path, tdmsFile);
            _scope = PropertyOwnerKind.File;
            // GetDataType needs _isMember, so it has to come after Initialize.
            Type type = GetDataType();

            FileOperations.SetFileProperty(tdmsFile.Handle, _name, type, _value);
            // Tells the file that its properties changed once the native write returns.
            tdmsFile.AutoSaveIfEnabled();
        }

        internal void SaveToChannelGroup(string path, TdmsChannelGroup tdmsChannelGroup)
        {
            Initialize(path, tdmsChannelGroup);
            _scope = PropertyOwnerKind.ChannelGroup;
            Type type = GetDataType();

            TdmsChannelHelper.SetPropertyUntyped(tdmsChannelGroup.Handle, _name, type, _value);
            tdmsChannelGroup.FlushParentFile();
        }

        internal void SaveToChannel(string path, TdmsChannel tdmsChannel)
        {
            Initialize(path, tdmsChannel);
            _scope = PropertyOwnerKind.Channel;
            Type type = GetDataType();

            TdmsDataAccessor.SetPropertyValue(tdmsChannel.Handle, _name, type, _value);
            // For channels, the parent file is flushed through the owning group.
            tdmsChannel.FlushParentFile();
        }

        /// <summary>
        /// Used by the loading constructors. It skips the already-member check because these
        /// objects are new, and it overwrites _name with the stored name.
        /// </summary>
        private void Initialize(string path, ITdmsContainerObject parent, string name)
        {
            _path = path;
            _container = parent;
            _name = name;
            _isMember = true;
        }

        private void Initialize(string path, ITdmsContainerObject parent, string name, TdmsPropertyDataType dataType)
        {
            _path = path;
            _container = parent;
            _name = name;
            _dataType = dataType;
            _isMember = true;
        }

        /// <summary>
        /// Used by the Save methods. _name keeps the name from the public constructor, while
        /// the path argument only sets _path.
        /// </summary>
        private void Initialize(string path, ITdmsContainerObject parent)
        {
            if (_isMember)
            {
                throw ExceptionBuilder.PropertyAlreadyMember();
            }

            _path = path;
            _container = parent;
            _isMember = true;
        }
        #endregion

        #region Instance Properties
        /// <summary>
        /// Builds a qualified name from owner names. A group or channel with no String "name"
        /// property contributes an empty segment. For a channel, the group name comes from Parent
        /// and the channel name from the channel itself.
        /// </summary>
        internal string FullName
        {
            get
            {
                // Scope and container are meaningless before attachment, so this throws rather
                // than build from defaults.
                if (!_isMember)
                {
                    throw ExceptionBuilder.PropertyNotInitialized();
                }

                string name = Name;
                string channelGroupName = string.Empty;
                string channelName = string.Empty;
                // An unrecognized scope falls through and returns the plain Name unchanged.
                switch (_scope)
                {
                    case PropertyOwnerKind.File:
                        name = TdmsDataConverter.CreatePropertyFullName(_path, name);
                        break;
                    case PropertyOwnerKind.ChannelGroup:
					{
						TdmsChannelGroup tdmsChannelGroup = (TdmsChannelGroup)_container;
						// The type check prevents a read of a non-string "name" property as a
						// string, which would otherwise fail in the native call.
						if (tdmsChannelGroup.HasProperty(NameProperty) 
							&& TdmsChannelHelper.GetChannelGroupPropertyType(tdmsChannelGroup.Handle, NameProperty) == TdmsPropertyDataType.String)
						{
							TdmsChannelHelper.GetStringProperty(tdmsChannelGroup.Handle, NameProperty, out channelGroupName);
						}
						name = TdmsDataConverter.CreatePropertyFullName(_path, channelGroupName, name);
                        break;
					}
                    case PropertyOwnerKind.Channel:
					{
						TdmsChannel tdmsChannel = (TdmsChannel)_container;
						// Same rule as for groups, applied to the channel's parent group.
						if (tdmsChannel.Parent.HasProperty(NameProperty)
							&& TdmsChannelHelper.GetChannelGroupPropertyType(tdmsChannel.Parent.Handle, NameProperty) == TdmsPropertyDataType.String)
						{
							TdmsChannelHelper.GetStringProperty(tdmsChannel.Parent.Handle, NameProperty, out channelGroupName);
						}
						if (tdmsChannel.HasProperty(NameProperty)
							&& TdmsDataAccessor.GetChannelPropertyType(tdmsChannel.Handle, NameProperty) == TdmsPropertyDataType.String)
						{
							TdmsDataAccessor.GetChannelProperty(tdmsChannel.Handle, NameProperty, out channelName);
						}
						name = TdmsDataConverter.CreatePropertyFullName(_path, channelGroupName, channelName, name);
                        break;
					}
                }
                return name;
            }
        }

        /// <summary>
        /// Gets the <see cref="ITdmsContainerObject"/> to which the <see cref="TdmsProperty"/> belongs. 
        /// </summary>
        public ITdmsContainerObject Parent
        {
            get
            {
                return _container;
            }
        }

        /// <summary>
        /// Gets the name of the TDMS property represented by this <see cref="TdmsProperty"/>.
        /// </summary>
        /// <remarks>
        /// Properties are used mainly for convenience and can be rearranged in a TDMS file as needed.
        /// However, hierarchy relationships cannot be modified and are determined by the
        /// initial configuration of the TDMS file.
        /// </remarks>
        public string Name
        {
            get
            {
                // Returns the stored name, not FullName, and it is available even before the
                // property is attached.
                return _name;
            }
        }

        /// <summary>
        /// Gets the TDMS data type corresponding to the data type of the value of this TdmsProperty.
        /// </summary>
        /// <remarks>
        /// This method is useful for polymorphic access to the value of this 
        /// property. For example,
        /// <code language="C#">
        /// Type type = property.GetDataType();
        /// object value = property.GetValue();
        /// </code>
        /// could be used in place of:
        /// <code language="C#">
        /// TdmsPropertyDataType propDataType = property.TdmsDataType;
        /// object value = null;
        /// switch(propDataType)
        /// {
        ///     case TdmsPropertyDataType.Int8:
        ///         value = property.GetValue&lt;sbyte&gt;();
        ///         break;
        ///     case TdmsPropertyDataType.UInt8:
        ///         value = property.GetValue&lt;byte&gt;();
        ///         break;
        ///     case TdmsPropertyDataType.Int16:
        ///         value = property.GetValue&lt;short&gt;();
        ///         break;
        ///     case TdmsPropertyDataType.UInt16:
        ///         value = property.GetValue&lt;ushort&gt;();
        ///         break;
        ///     case TdmsPropertyDataType.Int32:
        ///         value = property.GetValue&lt;int&gt;();
        ///         break;
        ///     case TdmsPropertyDataType.UInt32:
        ///         value = property.GetValue&lt;uint&gt;();
        ///         break;
        ///     case TdmsPropertyDataType.Int64:
        ///         value = property.GetValue&lt;long&gt;();
        ///         break;
        ///     case TdmsPropertyDataType.UInt64:
        ///         value = property.GetValue&lt;ulong&gt;();
        ///         break;
        ///     case TdmsPropertyDataType.Float:
        ///         value = property.GetValue&lt;float&gt;();
        ///         break;
        ///     case TdmsPropertyDataType.Double:
        ///         value = property.GetValue&lt;double&gt;();
        ///         break;
        ///     case TdmsPropertyDataType.String:
        ///         value = property.GetValue&lt;string&gt;();
        ///         break;
        ///     case TdmsPropertyDataType.Boolean:
        ///         value = property.GetValue&lt;bool&gt;();
        ///         break;
        ///     case TdmsPropertyDataType.DateTime:
        ///         value = property.GetValue&lt;DateTime&gt;();
        ///         break;
        /// }
        /// </code>
        /// </remarks>
        public TdmsPropertyDataType TdmsDataType
        {
            get
            {
                return _dataType;
            }
        }
        #endregion Instance Properties

        #region Type-Specific Methods
        /// <summary>
        /// Gets the native type of the value represented by this 
        /// <see cref="TdmsProperty"/>.
        /// </summary>
        /// <value>
        /// The type of the <see cref="Type"/> to which this 
        /// <see cref="TdmsProperty"/> corresponds.
        /// </value>
        /// <exception cref="System.InvalidOperationException">
        /// If this <see cref="TdmsProperty"/> is not a valid, initialized property.
        /// Namely, this invariant is <see langword="false"/>: 
        /// this.<see cref="TdmsProperty.Parent">Parent</see> != null.
        /// </exception>
        /// <remarks>
        /// The <see cref="TdmsDataType"/> property returns the corresponding data type
        /// in the TDMS domain represented by this TdmsProperty's <see cref="TdmsPropertyDataType">TDMS data type</see>.
        /// </remarks>
        public Type GetDataType()
        {
            // Does not read _value, so an unattached property throws even though its type is known
            // from construction.
            Type type;
            lock (SyncLock.SyncRoot)
            {
                if (!_isMember)
                {
                    throw ExceptionBuilder.PropertyNotInitialized();
                }

                type = TdmsDataConverter.TdmsPropertyDataTypeToType(_dataType);
            }
            return type;
        }

        /// <summary>
        /// Gets the value of the TDMS property represented by this 
        /// <see cref="TdmsProperty"/> as its native data type.
        /// </summary>
        /// <returns>
        /// The value of the TDMS property represented by this 
        /// <see cref="TdmsProperty"/> as its native data type.
        /// </returns>
        /// <exception cref="System.InvalidOperationException">
        /// If this <see cref="TdmsProperty"/> is not a valid, initialized property.
        /// Namely, this invariant is <see langword="false"/>: 
        /// this.<see cref="TdmsProperty.Parent">Parent</see> != null.
        /// </exception>
        /// <exception cref="NationalInstruments.Tdms.TdmsException">
        /// If there is an error accessing this <see cref="TdmsProperty"/>'s value.
        /// </exception>
        /// <remarks>
        /// For a strongly-typed retrieval of a property value, see GetValue&lt;TValue&gt;.
        /// This method is useful when the value type of the property is not known at design-time or
        /// when polymorphism is required. Use GetDataType to determine the native type of the property
        /// value.
        /// </remarks>
        public object GetValue()
        {
            object value;
            lock (SyncLock.SyncRoot)
            {
                if (!_isMember)
                {
                    throw ExceptionBuilder.PropertyNotInitialized();
                }

                // This nested call takes the same lock again. Monitor locks are re-entrant, so it
                // does not deadlock.
                Type type = GetDataType();
                // The value is always fetched live from the owner's handle; no cached copy is
                // used.
                value = GetValueInternal(type);
            }
            return value;
        }

        /// <summary>
        /// Gets the value of the TDMS property represented by this 
        /// <see cref="TdmsProperty"/> as a datatype specified by TValue.
        /// </summary>
        /// <typeparam name="TValue">
        /// The data type of the value of this property expressed either as the native
        /// .Net data type to which this property's value is equivalent in the .Net domain,
        /// or as the native .Net data type that is comprised of the same value as that
        /// of the property, but is expressed entirely in the TDMS domain.
        /// </typeparam>
        /// <returns>
        /// The value of the TDMS property represented by this 
        /// <see cref="TdmsProperty"/> expressed as a .Net data type of type TValue.
        /// </returns>
        /// <exception cref="System.InvalidOperationException">
        /// If this <see cref="TdmsProperty"/> is not a valid, initialized property.
        /// Namely, this invariant is <see langword="false"/>: 
        /// this.<see cref="TdmsProperty.Parent">Parent</see> != null.
        /// </exception>
        /// <exception cref="System.ArgumentException">
        /// If the data type of this property's value cannot be represented as
        /// type TValue. This indicates that the method is attempting a retrieval as a
        /// .Net type that is not equivalent to the property's data type as either a
        /// of the same .Net type or as a TDMS 'NISINTEGER' or 'NISTIMESTAMP' type.
        /// </exception>
        /// <exception cref="NationalInstruments.Tdms.TdmsException">
        /// If there is an error accessing this TdmsProperty's value.
        /// </exception>
        /// <remarks>
        /// NOTE: in some cases, TDMS data types are mapped to the same .Net type to 
        /// allow the data to be read in the .Net domain. For example,
        /// a TDMS 'NISTIMESTAMP' is mapped to a .Net <see cref="System.DateTime">DateTime</see><br/>
        /// <br/>
        /// DateTime value = property.GetValue&lt;DateTime&gt;();
        /// </remarks>
        public TValue GetValue<TValue>()
        {
            TValue value;
            lock (SyncLock.SyncRoot)
            {
                if (!_isMember)
                {
                    throw ExceptionBuilder.PropertyNotInitialized();
                }

                // Validated before the read, so a mismatched TValue throws ArgumentException and
                // never reaches the native call or the cast below.
                ValidateTypes(typeof(TValue), _dataType);
                Type type = typeof(TValue);
                // The cast cannot fail for a validated type, as long as the native read returns an
                // object of the requested type.
                value = (TValue)GetValueInternal(type);
            }
            return value;
        }

        /// <summary>
        /// Sets the value of the TDMS property represented by this <see cref="TdmsProperty"/> and 
        /// to the specified value.
        /// </summary>
        /// <typeparam name="TValue">
        /// The data type of the value of this property expressed either as the native
        /// .Net data type to which this property's value is equivalent in the .Net domain,
        /// or as the native .Net data type that is comprised of the same value as that
        /// of the property, but is expressed entirely in the TDMS domain.
        /// </typeparam>
        /// <param name="value">
        /// The value to assign to this property.
        /// </param>
        /// <exception cref="System.InvalidOperationException">
        /// If this <see cref="TdmsProperty"/> is not a valid, initialized property.
        /// Namely, this invariant is <see langword="false"/>: 
        /// this.<see cref="TdmsProperty.Parent">Parent</see> != null.
        /// </exception>
        /// <exception cref="System.ArgumentNullException">
        /// If <paramref name="value"/> is NULL.
        /// </exception>
        /// <exception cref="System.ArgumentException">
        /// If the data type of this property's value cannot be represented as
        /// type TValue. This indicates that the method is attempting a set as a
        /// .Net type that is not equivalent to the property's data type as a TDMS type.
        /// </exception>
        /// <exception cref="NationalInstruments.Tdms.TdmsException">
        /// If there is an error accessing this TdmsProperty's value.
        /// </exception>
        public void SetValue<TValue>(TValue value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (!_isMember)
                {
                    throw ExceptionBuilder.PropertyNotInitialized();
                }

                // For value-type TValue this check is never true; it only rejects null strings and
                // other null references.
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }

                ValidateTypes(typeof(TValue), _dataType);
                Type type = typeof(TValue);

                // The write goes straight to the owner. An unknown scope writes nothing and throws
                // nothing.
                switch(_scope)
                {
                    case PropertyOwnerKind.File:
                        TdmsFile tdmsFile = (TdmsFile)_container;
                        FileOperations.SetFileProperty(tdmsFile.Handle, _name, type, value);
                        tdmsFile.AutoSaveIfEnabled();
                        break;
                    case PropertyOwnerKind.ChannelGroup:
                        TdmsChannelGroup tdmsChannelGroup = (TdmsChannelGroup)_container;
                        TdmsChannelHelper.SetPropertyUntyped(tdmsChannelGroup.Handle, _name, type, value);
                        tdmsChannelGroup.FlushParentFile();
                        break;
                    case PropertyOwnerKind.Channel:
                        TdmsChannel tdmsChannel = (TdmsChannel)_container;
                        TdmsDataAccessor.SetPropertyValue(tdmsChannel.Handle, _name, type, value);
                        tdmsChannel.FlushParentFile();
                        break;
                }
            }
        }
        #endregion Type-Specific Methods

        #region Object Overrides
        /// <summary>
        /// Creates a human-readable string that represents this instance.
        /// </summary>
        /// <returns>
        /// A human readable representation of this instance.
        /// </returns>
        /// <remarks>
        /// The result is equivalent to using
        /// Console.WriteLine("{0}", obj) where obj is an instance of TdmsProperty.
        /// </remarks>
        public override string ToString()
        {
            string result;
            lock (SyncLock.SyncRoot)
            {
                // An unattached property has no handle, so it prints the buffered value instead of
                // reading one.
                if (!_isMember)
                {
                    result =
                        string.Format(
                            CultureInfo.InvariantCulture,
                            "{0}: Name={1}, Value={2}",
                            GetType().Name,
                            _name,
                            _value);
                    return result;
                }

                // Once attached, this performs a native read, so ToString can throw whatever
                // GetValue throws.
                result =
                    string.Format(
                        CultureInfo.InvariantCulture,
                        "{0}: Name={1}, Value={2}",
                        GetType().Name,
                        Name,
                        GetValue());
            }
            return result;
        }
        #endregion Object Overrides

        /// <summary>
        /// The caller must already hold the lock and have checked _isMember. The DateTimeKind is
        /// always taken from the file at the top of the hierarchy: directly for file scope, one
        /// level up for a group, and two levels up for a channel.
        /// </summary>
        private object GetValueInternal(Type type)
        {
            object value = null;
            switch (_scope)
            {
                case PropertyOwnerKind.File:
                    TdmsFile tdmsFile = (TdmsFile)_container;
                    FileOperations.GetFileProperty(tdmsFile.Handle, _name, type, tdmsFile.DateTimeKind, out value);
                    break;
                case PropertyOwnerKind.ChannelGroup:
                    TdmsChannelGroup tdmsChannelGroup = (TdmsChannelGroup)_container;
                    TdmsChannelHelper.GetPropertyUntyped(tdmsChannelGroup.Handle, _name, type, tdmsChannelGroup.Parent.DateTimeKind, out value);
                    break;
                case PropertyOwnerKind.Channel:
                    TdmsChannel tdmsChannel = (TdmsChannel)_container;
                    TdmsDataAccessor.GetPropertyValue(tdmsChannel.Handle, _name, type, tdmsChannel.Parent.Parent.DateTimeKind, out value);
                    break;
            }
            // Returns null for an unrecognized scope, because no branch runs.
            return value;
        }

        /// <param name="type">Type of generic method parameter used to get value of ChannelProperty.</param>
        /// <param name="dataType">Constructor of property was initialized with.</param>
        private static void ValidateTypes(Type type, TdmsPropertyDataType dataType)
        {
            switch (dataType)
            {
                case TdmsPropertyDataType.Int8:
                    if (type != typeof(sbyte))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                case TdmsPropertyDataType.UInt8:
                    if (type != typeof(byte))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                case TdmsPropertyDataType.Int16:
                    if (type != typeof(short))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                case TdmsPropertyDataType.UInt16:
                    if (type != typeof(ushort))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                case TdmsPropertyDataType.Int32:
                    if (type != typeof(int))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                case TdmsPropertyDataType.UInt32:
                    if (type != typeof(uint))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                case TdmsPropertyDataType.Int64:
                    if (type != typeof(long))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                case TdmsPropertyDataType.UInt64:
                    if (type != typeof(ulong))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                case TdmsPropertyDataType.Float:
                    if (type != typeof (float))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                case TdmsPropertyDataType.Double:
                    if (type != typeof (double))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                case TdmsPropertyDataType.String:
                    if (type != typeof (string))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                case TdmsPropertyDataType.Boolean:
                    if (type != typeof (bool))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                case TdmsPropertyDataType.DateTime:
                    // PrecisionDateTime is accepted alongside DateTime for timestamp properties.
                    if (type != typeof(DateTime) && type != typeof(PrecisionDateTime))
                    {
                        throw ExceptionBuilder.MethodTypeDoesNotMatchPropertyDataType();
                    }
                    break;
                default:
                    throw ExceptionBuilder.UnsupportedTdmsDataType();
            }
        }

        #region Explicit Interface Implementations
        /// <summary>
        /// Explicit implementations forward to the public members so that interface callers get the
        /// same results.
        /// </summary>
        string ITdmsObject.Name
        {
            get
            {
                return Name;
            }
        }

        ITdmsContainerObject ITdmsObject.Parent
        {
            get
            {
                return Parent;
            }
        }
        #endregion Explicit Interface Implementations
    }
}
