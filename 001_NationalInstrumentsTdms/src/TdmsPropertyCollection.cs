/*
 * Keeps the properties of one TDMS owner (a file, a channel group or a channel) as an ordered list
 * plus a name-keyed map, filled at construction from the owner's handle. The constructor that runs
 * depends on the owner type and sets m_ownerKind. Later calls switch on that kind to cast
 * m_parent, then call the matching helper to read values or the matching Save method when a
 * property is added. Index access, the IList views and enumeration read the in-memory list, while
 * GetValues reads values through the owner's handle on each call. Properties can be appended, but
 * removal, insertion, replacement and clearing throw. Public members lock SyncLock.SyncRoot, and
 * since C# locks are reentrant, the nested calls to Count, this[] and Contains made while holding
 * it do not block.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;

using NationalInstruments.Restricted;
using NationalInstruments.Tdms.Internal;

namespace NationalInstruments.Tdms
{
    /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/TdmsPropertyCollection/Class/*'/>
    [DebuggerDisplay("Count={Count}")]
    public sealed class TdmsPropertyCollection : IList, IList<TdmsProperty>
    {
        #region ICollection

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/Count/*'/>
        public int Count
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    return m_propertyList.Count;
                }
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/CopyTo/*'/>
        public void CopyTo(TdmsProperty[] array, int arrayIndex)
        {
            lock (SyncLock.SyncRoot)
            {
                if (array == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("array");
                }
                if (arrayIndex < 0)
                {
                    throw ExceptionBuilder.ArgumentLessThanZero("arrayIndex");
                }
                // An index equal to the array length is rejected except for index 0 into an empty
                // array; that case falls through to the capacity check, so it only succeeds when
                // the collection is also empty.
                if (arrayIndex >= array.Length && (arrayIndex != 0 || array.Length != 0))
                {
                    throw ExceptionBuilder.ArgumentGreaterThanLength("arrayIndex");
                }
                // The subtraction cannot overflow because arrayIndex is already known not to
                // exceed array.Length; for example a 5-element array at index 2 has room for 3, so
                // a collection of 4 throws before anything is copied.
                if (Count > array.Length - arrayIndex)
                {
                    throw ExceptionBuilder.NotEnoughCapacity();
                }
                // Copies in list order, so array[arrayIndex + i] receives the property at index i.
                int index = arrayIndex;
                for (int ctr = 0; ctr < Count; ctr++)
                {
                    array[index] = this[ctr];
                    index++;
                }
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/ToString/*'/>
        public override string ToString()
        {
            lock (SyncLock.SyncRoot)
            {
                // ToString in Collections prints Type and Count as an established standard.
                return string.Format(CultureInfo.InvariantCulture, "{0}: Count={1}", GetType().Name, Count);
            }
        }

        /// <summary>
        /// Builds the collection for a file: the file's property names and types are read through
        /// its handle, and each name becomes a TdmsProperty bound to this path and file.
        /// </summary>
        internal TdmsPropertyCollection(string path, TdmsFile parentFile)
        {
            m_path = path;
            m_parent = parentFile;
            m_ownerKind = PropertyOwnerKind.File;

            // Create a strongly-typed collection of properties based on this owner kind
            string[] propertyNames;
            TdmsPropertyDataType[] propertyDataTypes;
            // The names and types arrays are read in parallel, so entry i of one describes entry i
            // of the other.
            FileOperations.GetAllFilePropertyNames(parentFile.Handle, out propertyNames, out propertyDataTypes);
            for (int i = 0; i < propertyNames.Length; i++)
            {
                // When a name appears more than once, only its first occurrence is kept; without
                // this check the Dictionary.Add inside AddInternal would throw on the repeat.
                if (!m_namePropertyHash.ContainsKey(propertyNames[i]))
                {
                    TdmsProperty property = new TdmsProperty(m_path, parentFile, propertyNames[i], propertyDataTypes[i]);

                    // use private shortcut to avoid un-necessary checks
                    AddInternal(property);
                }
            }
        }

        /// <summary>
        /// Same loading as the file constructor, reading group-level names and types through the
        /// channel group's handle.
        /// </summary>
        internal TdmsPropertyCollection(string path, TdmsChannelGroup parentGroup)
        {
            m_path = path;
            m_parent = parentGroup;
            m_ownerKind = PropertyOwnerKind.ChannelGroup;

            // Create a strongly-typed collection of properties based on this owner kind
            string[] propertyNames;
            TdmsPropertyDataType[] propertyDataTypes;
            TdmsChannelHelper.GetAllChannelGroupPropertyNamesAndTypes(parentGroup.Handle, out propertyNames,
                out propertyDataTypes);
            for (int i = 0; i < propertyNames.Length; i++)
            {
                if (!m_namePropertyHash.ContainsKey(propertyNames[i]))
                {
                    TdmsProperty prop = new TdmsProperty(m_path, parentGroup,
                        propertyNames[i], propertyDataTypes[i]);
                    // use private shortcut to avoid un-necessary checks
                    AddInternal(prop);
                }
            }
        }

        /// <summary>
        /// Same loading again for a channel, so later reads and saves of these properties go
        /// through the channel.
        /// </summary>
        internal TdmsPropertyCollection(string path, TdmsChannel parentChannel)
        {
            m_path = path;
            m_parent = parentChannel;
            m_ownerKind = PropertyOwnerKind.Channel;

            // Create a strongly-typed collection of properties based on this owner kind
            string[] propertyNames;
            TdmsPropertyDataType[] propertyDataTypes;
            TdmsDataAccessor.GetAllChannelProperties(parentChannel.Handle, out propertyNames,
                out propertyDataTypes);
            for (int i = 0; i < propertyNames.Length; i++)
            {
                if (!m_namePropertyHash.ContainsKey(propertyNames[i]))
                {
                    TdmsProperty prop = new TdmsProperty(m_path, parentChannel, propertyNames[i],
                        propertyDataTypes[i]);
                    // use private shortcut to avoid un-necessary checks
                    AddInternal(prop);
                }
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/GetNames/*'/>
        public string[] GetNames()
        {
            lock (SyncLock.SyncRoot)
            {
                // Names come from the map's keys, not the list, and Dictionary does not define key
                // order, so positions here are not guaranteed to line up with this[int] or
                // GetDataTypes().
                string[] nameArray = new string[m_namePropertyHash.Keys.Count];
                m_namePropertyHash.Keys.CopyTo(nameArray, 0);
                return nameArray;
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/GetValues/*'/>
        public object[] GetValues()
        {
            lock (SyncLock.SyncRoot)
            {
                // The helper's out argument replaces this array, and the values it returns are
                // read through the owner's handle, not taken from the cached TdmsProperty objects.
                object[] retArray = new object[m_namePropertyHash.Keys.Count];
                if (m_ownerKind == PropertyOwnerKind.Channel)
                {
                    // A channel's Parent is its channel group and the group's Parent is the file,
                    // whose DateTimeKind is handed to the helper.
                    TdmsFile file = (TdmsFile)m_parent.Parent.Parent;
                    TdmsDataAccessor.GetAllChannelPropertyValues(((TdmsChannel)m_parent).Handle, file.DateTimeKind, out retArray);
                }
                else if (m_ownerKind == PropertyOwnerKind.ChannelGroup)
                {
                    // A channel group's Parent is the file itself.
                    TdmsFile file = (TdmsFile)m_parent.Parent;
                    TdmsChannelHelper.GetAllChannelGroupPropertyValues(((TdmsChannelGroup)m_parent).Handle, file.DateTimeKind, out retArray);
                }
                else if (m_ownerKind == PropertyOwnerKind.File)
                {
                    TdmsFile file = (TdmsFile)m_parent;
                    FileOperations.GetAllFilePropertyValues(file.Handle, file.DateTimeKind, out retArray);
                }
                return retArray;
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/GetValuesStr/*'/>
        public object[] GetValues(string[] propertyNames)
        {
            // Null and empty name arrays are rejected before the lock is taken.
            if (propertyNames == null)
            {
                throw ExceptionBuilderBase.ArgumentNull("propertyNames");
            }
            if (propertyNames.Length == 0)
            {
                throw ExceptionBuilder.ArgumentCountZero("propertyNames");
            }
            lock (SyncLock.SyncRoot)
            {
                // validate property names
                foreach (string name in propertyNames)
                {
                    // Every name is checked before any value is read, so an unknown name throws
                    // without a partial result; Contains also throws for a null or empty entry.
                    if (!Contains(name))
                    {
                        throw ExceptionBuilder.PropertyNotMemberOfCollection();
                    }
                }

                // Replaced by the helper's out argument; the helper is given the names in the
                // caller's order.
                object[] retArray = new object[propertyNames.Length];
                if (m_ownerKind == PropertyOwnerKind.Channel)
                {
                    TdmsFile file = (TdmsFile)m_parent.Parent.Parent;
                    TdmsDataAccessor.GetChannelPropertyValues(((TdmsChannel)m_parent).Handle, propertyNames, file.DateTimeKind,
                        out retArray);
                }
                else if (m_ownerKind == PropertyOwnerKind.ChannelGroup)
                {
                    TdmsFile file = (TdmsFile)m_parent.Parent;
                    TdmsChannelHelper.GetChannelGroupPropertyValues(((TdmsChannelGroup)m_parent).Handle, propertyNames, file.DateTimeKind,
                        out retArray);
                }
                else if (m_ownerKind == PropertyOwnerKind.File)
                {
                    TdmsFile file = (TdmsFile)m_parent;
                    FileOperations.GetFilePropertyValues(file.Handle, propertyNames, file.DateTimeKind, out retArray);
                }

                return retArray;
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/GetTypes/*'/>
        public Type[] GetDataTypes()
        {
            lock (SyncLock.SyncRoot)
            {
                // Types follow list order, the same order as this[int] and enumeration.
                Type[] typeArray = new Type[m_propertyList.Count];
                for (int i = 0; i < m_propertyList.Count; i++)
                {
                    typeArray[i] = m_propertyList[i].GetDataType();
                }
                return typeArray;
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/GetTypesStr/*'/>
        public Type[] GetDataTypes(string[] propertyNames)
        {
            if (propertyNames == null)
            {
                throw ExceptionBuilderBase.ArgumentNull("propertyNames");
            }
            if (propertyNames.Length == 0)
            {
                throw ExceptionBuilder.ArgumentCountZero("propertyNames");
            }
            lock (SyncLock.SyncRoot)
            {
                // validate properties
                foreach (string name in propertyNames)
                {
                    if (!Contains(name))
                    {
                        throw ExceptionBuilder.PropertyNotMemberOfCollection();
                    }
                }

                Type[] typeArray = new Type[propertyNames.Length];
                // Each type comes from the cached property found by name, so the result follows
                // the caller's order and a repeated name yields a repeated entry.
                for (int i = 0; i < propertyNames.Length; i++)
                {
                    typeArray[i] = m_namePropertyHash[propertyNames[i]].GetDataType();
                }
                return typeArray;
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/GetTypes/*'/>
        public TdmsPropertyDataType[] GetTdmsDataTypes()
        {
            lock (SyncLock.SyncRoot)
            {
                // Same list order as GetDataTypes(), but returns the TDMS type held by each
                // property instead of a .NET Type.
                TdmsPropertyDataType[] typeArray = new TdmsPropertyDataType[m_propertyList.Count];
                for (int i = 0; i < m_propertyList.Count; i++)
                {
                    typeArray[i] = m_propertyList[i].TdmsDataType;
                }
                return typeArray;
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/GetTypesStr/*'/>
        public TdmsPropertyDataType[] GetTdmsDataTypes(string[] propertyNames)
        {
            if (propertyNames == null)
            {
                throw ExceptionBuilderBase.ArgumentNull("propertyNames");
            }
            if (propertyNames.Length == 0)
            {
                throw ExceptionBuilder.ArgumentCountZero("propertyNames");
            }
            lock (SyncLock.SyncRoot)
            {
                // validate properties
                foreach (string name in propertyNames)
                {
                    if (!Contains(name))
                    {
                        throw ExceptionBuilder.PropertyNotMemberOfCollection();
                    }
                }

                // Maps each requested name to its cached TDMS type, keeping the caller's order.
                TdmsPropertyDataType[] typeArray = new TdmsPropertyDataType[propertyNames.Length];
                for (int i = 0; i < propertyNames.Length; i++)
                {
                    typeArray[i] = m_namePropertyHash[propertyNames[i]].TdmsDataType;
                }
                return typeArray;
            }
        }

        #endregion ICollection

        #region IList

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/Contains/*'/>
        public bool Contains(string name)
        {
            lock (SyncLock.SyncRoot)
            {
                // A null or empty name throws rather than returning false; any other unknown name
                // returns false.
                if (name == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("name");
                }
                if (name.Length == 0)
                {
                    throw ExceptionBuilderBase.EmptyString("name");
                }
                return m_namePropertyHash.ContainsKey(name);
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/Item/*'/>
        public TdmsProperty this[string name]
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    if (name == null)
                    {
                        throw ExceptionBuilderBase.ArgumentNull("name");
                    }
                    if (name.Length == 0)
                    {
                        throw ExceptionBuilderBase.EmptyString("name");
                    }

                    // A missing name gives null rather than an exception, so callers must check
                    // the result.
                    if (m_namePropertyHash.ContainsKey(name))
                    {
                        return m_namePropertyHash[name];
                    }
                    return null;
                }
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/Item/*'/>
        public TdmsProperty this[int index]
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    // Only the list is consulted here; valid indices run from 0 to Count - 1.
                    if (index < 0)
                    {
                        throw ExceptionBuilder.ArgumentLessThanZero("index");
                    }
                    if (index >= Count)
                    {
                        throw ExceptionBuilder.ArgumentGreaterThanCount("index");
                    }
                    return m_propertyList[index];
                }
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/Add/*'/>
        public int Add(TdmsProperty value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }
                // Uniqueness is by Name within this collection, whereas Contains(TdmsProperty) and
                // IndexOf compare FullName.
                if (m_namePropertyHash.ContainsKey(value.Name))
                {
                    throw ExceptionBuilder.PropertyNameAlreadyExists();
                }
                // The property is written to the owner first, so if that save throws, neither the
                // list nor the map is changed.
                switch (m_ownerKind)
                {
                    case PropertyOwnerKind.File:
                        value.SaveToFile(m_path, (TdmsFile)m_parent);
                        break;
                    case PropertyOwnerKind.ChannelGroup:
                        value.SaveToChannelGroup(m_path, (TdmsChannelGroup)m_parent);
                        break;
                    case PropertyOwnerKind.Channel:
                        value.SaveToChannel(m_path, (TdmsChannel)m_parent);
                        break;
                }
                // The list and the map are updated together so that index lookups and name lookups
                // see the same set.
                m_propertyList.Add(value);
                m_namePropertyHash.Add(value.Name, value);
                // Found by a linear search of the list; for the item just appended this is
                // normally Count - 1.
                return (m_propertyList.IndexOf(value));
            }
        }

        // shortcut to internal add, bypasses checks and preserves all internals
        private void AddInternal(TdmsProperty value)
        {
            // Takes no lock, does not save to the owner and does no duplicate check. Only the
            // constructors call it, after checking the name themselves, and their properties were
            // read from the owner in the first place.
            m_propertyList.Add(value);
            m_namePropertyHash.Add(value.Name, value);
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/Contains/*'/>
        public bool Contains(TdmsProperty item)
        {
            lock (SyncLock.SyncRoot)
            {
                if (item == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("item");
                }
                // Matches on FullName by scanning the list, so a different instance with the same
                // full name counts as present.
                string propertyName = item.FullName;
                foreach(TdmsProperty prop in m_propertyList)
                {
                    if (propertyName == prop.FullName)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        /// <include file='XmlDoc/TdmsPropertyCollection.xml' path='TdmsPropertyCollectionDoc/IndexOf/*'/>
        public int IndexOf(TdmsProperty value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }
                // Returns the first list position whose FullName matches, or -1; the caller's
                // object does not need to be the stored instance.
                string fullName = value.FullName;
                for (int ctr=0;ctr<m_propertyList.Count;ctr++)
                {
                    if (fullName == m_propertyList[ctr].FullName)
                    {
                        return ctr;
                    }
                }
                return -1;
            }
        }

        #endregion IList

        #region IList

        /// <summary>
        /// Reads go through the typed indexer and its range checks; writes are refused because
        /// stored properties cannot be replaced.
        /// </summary>
        object IList.this[int index]
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    return this[index];
                }
            }
            set
            {
                throw ExceptionBuilder.MethodNotSupported();
            }
        }

        int IList.Add(object value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }
                // A non-null value of another type throws a typed-collection error rather than
                // being ignored; Contains and IndexOf below follow the same pattern.
                TdmsProperty prop = value as TdmsProperty;
                if (prop == null)
                {
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(typeof(TdmsProperty), value);
                }
            
                return Add(prop);
            }
        }

        /// <summary>
        /// Clear throws; the collection only grows.
        /// </summary>
        void IList.Clear()
        {
            throw ExceptionBuilder.MethodNotSupported();
        }

        bool IList.Contains(object value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }
                TdmsProperty prop = value as TdmsProperty;
                if (prop == null)
                {
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(typeof(TdmsProperty), value);
                }
        
                return Contains(prop);
            }
        }

        int IList.IndexOf(object value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }
                TdmsProperty prop = value as TdmsProperty;
                if (prop == null)
                {
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(typeof(TdmsProperty), value);
                }

                return IndexOf(prop);
            }
        }

        void IList.Insert(int index, object value)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }

        /// <summary>
        /// Reports a growable list because Add succeeds, even though Insert, Remove, RemoveAt and
        /// Clear throw.
        /// </summary>
        bool IList.IsFixedSize
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Reports writable for the same reason: Add is the one supported change.
        /// </summary>
        bool IList.IsReadOnly
        {
            get
            {
                return false;
            }
        }

        void IList.Remove(object value)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }

        void IList.RemoveAt(int index)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }

        #endregion IList

        #region IList<TdmsProperty>

        TdmsProperty IList<TdmsProperty>.this[int index]
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    return this[index];
                }
            }
            set
            {
                throw ExceptionBuilder.MethodNotSupported();
            }
        }

        int IList<TdmsProperty>.IndexOf(TdmsProperty value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }

                return IndexOf(value);
            }
        }

        void IList<TdmsProperty>.Insert(int index, TdmsProperty value)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }

        void IList<TdmsProperty>.RemoveAt(int index)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }

        #endregion

        #region ICollection Members

        /// <summary>
        /// Applies the same bounds rules as the typed CopyTo; array.SetValue throws if the array's
        /// element type cannot hold a TdmsProperty.
        /// </summary>
        void ICollection.CopyTo(Array array, int index)
        {
            lock (SyncLock.SyncRoot)
            {
                if (array == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("array");
                }
                if (index < 0)
                {
                    throw ExceptionBuilder.ArgumentLessThanZero("index");
                }
                if (index >= array.Length && (index != 0 || array.Length != 0))
                {
                    throw ExceptionBuilder.ArgumentGreaterThanLength("index");
                }
                if (Count > array.Length - index)
                {
                    throw ExceptionBuilder.NotEnoughCapacity();
                }
                int ctr = index;
                for (int i = 0; i < Count; i++)
                {
                    array.SetValue(this[i], ctr);
                    ctr++;
                }
            }
        }

        int ICollection.Count
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    return Count;
                }
            }
        }

        /// <summary>
        /// Reports false even though the public members take a lock internally.
        /// </summary>
        bool ICollection.IsSynchronized
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Returns a static object, so every collection instance hands out the same SyncRoot.
        /// </summary>
        object ICollection.SyncRoot
        {
            get 
            { 
                return m_syncRoot; 
            }
        }

        /// <summary>
        /// Discards the index returned by Add; duplicate names still throw.
        /// </summary>
        void ICollection<TdmsProperty>.Add(TdmsProperty value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }

                Add(value);
            }
        }

        /// <summary>
        /// Remove throws, so properties cannot be taken out of the collection.
        /// </summary>
        bool ICollection<TdmsProperty>.Remove(TdmsProperty value)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }

        bool ICollection<TdmsProperty>.IsReadOnly
        {
            get
            {
                return false;
            }
        }

        void ICollection<TdmsProperty>.Clear()
        {
            throw ExceptionBuilder.MethodNotSupported();
        }

        #endregion

        #region IEnumerable

        /// <summary>
        /// As an iterator, this takes the lock at the first MoveNext and holds it until the loop
        /// ends or the enumerator is disposed; items are read by index, so the sequence matches
        /// this[int].
        /// </summary>
        IEnumerator IEnumerable.GetEnumerator()
        {
            lock (SyncLock.SyncRoot)
            {
                for (int i = 0; i < Count; i++)
                {
                    yield return this[i];
                }
            }
        }

        #endregion IEnumerable

        #region IEnumerable<TdmsProperty>

        /// <summary>
        /// Same iterator as the non-generic one, typed so that foreach yields TdmsProperty.
        /// </summary>
        IEnumerator<TdmsProperty> IEnumerable<TdmsProperty>.GetEnumerator()
        {
            lock (SyncLock.SyncRoot)
            {
                for (int i = 0; i < Count; i++)
                {
                    yield return this[i];
                }
            }
        }

        #endregion IEnumerable<TdmsProperty>


        /// <summary>
        /// Static and therefore shared by all instances; it is only exposed through
        /// ICollection.SyncRoot.
        /// </summary>
        private static readonly object m_syncRoot = new object();
        /// <summary>
        /// The owner; its runtime type matches m_ownerKind and is cast to that type in GetValues
        /// and Add.
        /// </summary>
        private ITdmsContainerObject m_parent;
        /// <summary>
        /// Set once by the constructor; it selects which helper reads values and which Save method
        /// stores new properties.
        /// </summary>
        private PropertyOwnerKind m_ownerKind;
        /// <summary>
        /// Passed to each TdmsProperty and to the Save calls along with the owner.
        /// </summary>
        private string m_path = string.Empty;
        /// <summary>
        /// Holds insertion order, meaning the constructor's load order followed by properties added
        /// later; it backs index access, enumeration and the parameterless type getters.
        /// </summary>
        private List<TdmsProperty> m_propertyList = new List<TdmsProperty>();
        /// <summary>
        /// Name-to-property map kept in step with m_propertyList; it enforces unique names in Add
        /// and the constructors and backs lookup by name.
        /// </summary>
        private Dictionary<string, TdmsProperty> m_namePropertyHash = new Dictionary<string, TdmsProperty>();
    }
}
