using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using System.Globalization;
using NationalInstruments.Restricted;
using NationalInstruments.Tdms.Internal;

namespace NationalInstruments.Tdms
{
    /// <summary>
    /// Represents a collection of <see cref="TdmsChannelGroup"/>.
    /// Use this class to list all channel groups in a <see cref="TdmsFile"/>.
    /// </summary>
    [DebuggerDisplay("Count={Count}")]
    [SuppressMessage("Microsoft.Maintainability", "CA1506:AvoidExcessiveClassCoupling")]
    public sealed class TdmsChannelGroupCollection
        : IList, IList<ITdmsContainerObject>
    {
        /// <summary>
        /// Owning file; its Handle is read when the collection is built, and it is passed to every
        /// group added through the public Add.
        /// </summary>
        TdmsFile _parent;
        /// <summary>
        /// Path handed to every group this collection creates or attaches, so all of its groups
        /// share the same parent path.
        /// </summary>
        String _path = string.Empty;
        List<TdmsChannelGroup> _channelGroups = new List<TdmsChannelGroup>();

        /// <summary>
        /// Initializes a new instance of the <see cref="TdmsChannelGroupCollection"/> class
        /// that contains all the channel groups in specified path and parent.
        /// </summary>
        /// <param name="path">The path of the collection</param>
        /// <param name="parent">The parent file or group</param>
        internal TdmsChannelGroupCollection(string path, TdmsFile parent)
        {
            // The path and parent must be set before the loop, because each group is constructed
            // with them.
            _path = path;
            _parent = parent;
            // Groups already present in the file are loaded once, here; later additions go only
            // through Add.
            ChannelGroupHandle[] channelGroups =
                FileOperations.GetChannelGroups(_parent.Handle);
            for (int i = 0; i < channelGroups.Length; i++)
            {
                TdmsChannelGroup cg =
                    new TdmsChannelGroup(_path, _parent, channelGroups[i]);
                // InternalAdd skips the null check and Attach that Add performs. These groups
                // were built with this path and parent, so attaching them again is not needed.
                InternalAdd(cg);
            }
        }
        
        /// <summary>
        /// Gets the <see cref="TdmsChannelGroup"/> auto-generated name (index) within
        /// the list of <see cref="TdmsChannelGroup"/> objects.
        /// The value of the <paramref name="index"/> parameter must be
        /// greater than or equal to zero and less than <see cref="Count"/>.
        /// </summary>
        /// <param name="index">The index within the collection
        /// of the item to get.</param>
        /// <returns>The <see cref="TdmsChannelGroup"/> at the specified index.</returns>
        /// <exception cref="ArgumentOutOfRangeException">
        /// <paramref name="index"/> is less than zero.
        /// <para>-or-</para>
        /// <para><paramref name="index"/> is greater than or
        /// equal to <see cref="Count"/>.</para>
        /// </exception>
        /// <seealso cref="Count"/>
        public TdmsChannelGroup this[int index]
        {
            get
            {
                // The lock is re-entrant for the same thread, so the nested Count call below takes
                // it again without blocking.
                lock (SyncLock.SyncRoot)
                {
                    if (index < 0)
                    {
                        throw ExceptionBuilder.ArgumentLessThanZero("index");
                    }
                    // Count, not the list's own bounds check, decides the error. Out-of-range
                    // indexes therefore raise this library's exceptions instead of the List
                    // exception.
                    if (index >= Count)
                    {
                        throw ExceptionBuilder.ArgumentGreaterThanCount("index");
                    }
                    return _channelGroups[index];
                }
            }
        }
        
        /// <summary>
        /// Gets the <see cref="TdmsChannelGroup"/> specified name within
        /// the list of <see cref="TdmsChannelGroup"/> objects.
        /// </summary>
        /// <param name="name">The name of the item to get.</param>
        /// <returns>The <see cref="TdmsChannelGroup"/> with the specified name,
        /// or <see langword="null"/> if there is none.</returns>
        /// <exception cref="ArgumentException">
        /// <paramref name="name"/> is <see langword="null"/> or
        /// empty.
        /// </exception>
        public TdmsChannelGroup this[string name]
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    // A null or empty name is rejected, but a name that matches nothing returns
                    // null instead of throwing.
                    if (name == null)
                    {
                        throw ExceptionBuilderBase.ArgumentNull("name");
                    }
                    if (name.Length == 0)
                    {
                        throw ExceptionBuilderBase.EmptyString("name");
                    }
                    foreach (TdmsChannelGroup cg in _channelGroups)
                    {
                        // Uses ordinal, case-sensitive string equality on InternalName. "Group"
                        // and "group" are different names. The first match in list order wins.
                        if (cg.InternalName == name)
                        {
                            return cg;
                        }
                    }
                    return null;
                }
            }
        }
        
        /// <summary>
        /// Adds a <see cref="TdmsChannelGroup"/> to the end of the
        /// <see cref="TdmsChannelGroupCollection"/>.
        /// </summary>
        /// <param name="value">The <see cref="TdmsChannelGroup"/> to be added to the end of the
        /// <see cref="TdmsChannelGroupCollection"/></param>
        /// <returns>The index within the <see cref="TdmsChannelGroupCollection"/>
        /// where the item was inserted.</returns>
        /// <exception cref="ArgumentNullException"><paramref name="value"/> is
        /// <see langword="null"/>.</exception>
        public int Add(TdmsChannelGroup value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }

                // The group is attached to this collection's path and parent before it becomes
                // visible in the list, so readers holding the lock never see an unattached group.
                value.Attach(_path, _parent);
                _channelGroups.Add(value);
                // IndexOf is called on the list itself, so it uses the group's own equality and
                // not FullName. It returns the first such entry, which is an earlier one if the
                // same group was added twice.
                return _channelGroups.IndexOf(value);
            }
        }
        
        /// <summary>
        /// Adds a <see cref="TdmsChannelGroup"/> to the end of the
        /// <see cref="TdmsChannelGroupCollection"/>; unlike Add, it does not
        /// attach the group.  This should not be used by external callers.
        /// </summary>
        /// <param name="value">The <see cref="TdmsChannelGroup"/> to be added to the end of the
        /// <see cref="TdmsChannelGroupCollection"/></param>
        private void InternalAdd(TdmsChannelGroup value)
        {
            _channelGroups.Add(value);
        }

        /// <summary>
        /// Determines whether the specified <see cref="TdmsChannelGroup"/>
        /// exist within the <see cref="TdmsChannelGroupCollection"/>.
        /// </summary>
        /// <param name="item"><see cref="TdmsChannelGroup"/> to check.</param>
        /// <returns><see langword="true"/> if the <see cref="TdmsChannelGroup"/>
        /// exist; otherwise, <see langword="false"/>.</returns>
        /// <exception cref="ArgumentNullException"><paramref name="item"/> is
        /// <see langword="null"/>.</exception>
        public Boolean Contains(TdmsChannelGroup item)
        {
            lock (SyncLock.SyncRoot)
            {
                if (item == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("item");
                }

                // Membership is decided by FullName, not by reference. A different instance with
                // the same full name counts as contained.
                String comparisonPath = item.FullName;
                foreach (TdmsChannelGroup cg in _channelGroups)
                {
                    if (comparisonPath == cg.FullName)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        /// <summary>
        /// Determines whether a channel group with the specified name exist within the <see cref="TdmsChannelGroupCollection"/>.
        /// </summary>
        /// <param name="name">Channel group name</param>
        /// <returns><see langword="true"/> if the <see cref="TdmsChannelGroup"/>
        /// exist; otherwise, <see langword="false"/>.</returns>
        /// <exception cref="ArgumentNullException"><paramref name="name"/> is
        /// <see langword="null"/>.</exception>
        /// <exception cref="ArgumentException"><paramref name="name"/> is
        /// empty.</exception>
        public Boolean Contains(string name)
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

                // Same matching rule as the string indexer: exact InternalName equality.
                foreach (TdmsChannelGroup cg in _channelGroups)
                {
                    if (cg.InternalName == name)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        /// <summary>
        /// Retrieves the index of a specified TdmsChannelGroup object exist within the <see cref="TdmsChannelGroupCollection"/>.
        /// </summary>
        /// <param name="value">A <see cref="TdmsChannelGroup"/> object that represents the group to locate.</param>
        /// <returns> an integer value holding the index for a successful search. If value is not found, returns -1.</returns>
        /// <exception cref="ArgumentNullException"><paramref name="value"/> is null.</exception>
        public int IndexOf(TdmsChannelGroup value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }

                // Matches on FullName like Contains. The returned index can belong to a different
                // instance that has the same full name.
                String comparisonPath = value.FullName;
                for (int i = 0; i < _channelGroups.Count; i++)
                {
                    if (comparisonPath == _channelGroups[i].FullName)
                    {
                        return i;
                    }
                }
                return -1;
            }
        }
        
        /// <summary>
        /// Gets the number of channel groups items in the 
        /// <see cref="TdmsChannelGroupCollection"/>.
        /// </summary>
        /// <returns>The number of items in the
        /// <see cref="TdmsChannelGroupCollection"/>.</returns>
        public int Count
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    return _channelGroups.Count;
                }
            }
        }

        /// <summary>
        /// Copies the entire <see cref="TdmsChannelGroupCollection"/>
        /// to a compatible one-dimensional array, starting at the
        /// specified index of the target array.
        /// </summary>
        /// <param name="array">The one-dimensional <see cref="Array"/> that
        /// is the destination of the elements copied from
        /// <see cref="TdmsChannelGroupCollection"/>. The <see cref="Array"/>
        /// must have zero-based indexing.</param>
        /// <param name="arrayIndex">The zero-based index in <paramref name="array"/>
        /// where copying begins.</param>
        /// <exception cref="ArgumentException">
        /// <paramref name="arrayIndex"/> is equal to or greater than
        /// the length of <paramref name="array"/>.
        /// <para>-or-</para>
        /// <para><see cref="Count"/> is greater than the available space
        /// from <paramref name="arrayIndex"/> to the end of
        /// <paramref name="array"/>.</para>
        /// </exception>
        /// <exception cref="ArgumentNullException">
        /// <paramref name="array"/> is <see langword="null"/>.
        /// </exception>
        /// <exception cref="ArgumentOutOfRangeException">
        /// <paramref name="arrayIndex"/> is less than zero.
        /// </exception>
        public void CopyTo(TdmsChannelGroup[] array, int arrayIndex)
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
                // An empty array with index 0 is allowed through, so copying an empty collection
                // into an empty array succeeds. Any other index at or past the end is rejected.
                if (arrayIndex >= array.Length &&
                    !(arrayIndex == 0 && array.Length == 0))
                {
                    throw ExceptionBuilder.ArgumentGreaterThanLength("arrayIndex");
                }
                // Checks room from arrayIndex to the end. Example: length 5 and index 3 leave 2
                // slots, so Count 2 fits and Count 3 throws.
                if (Count > array.Length - arrayIndex)
                {
                    throw ExceptionBuilder.NotEnoughCapacity();
                }
                // Uses the indexer, which takes the lock again on this thread; the lock is
                // re-entrant, so this does not block.
                for (int i = 0; i < Count; i++)
                {
                    array[arrayIndex] = this[i];
                    ++arrayIndex;
                }
            }
        }
        
        /// <summary>
        /// Returns a <see langword="string"/> that represents the current
        /// <see langword="object"/>.
        /// </summary>
        /// <returns><see langword="string"/> that represents the
        /// current <see langword="object"/>.</returns>
        public override string ToString()
        {
            lock (SyncLock.SyncRoot)
            {
                return string.Format(
                    CultureInfo.InvariantCulture,
                    "{0}: Count={1}",
                    GetType().Name,
                    Count);
            }
        }

        #region IList Members

        [SuppressMessage("Microsoft.Usage", "CA2225:OperatorOverloadsHaveNamedAlternates")]
        object IList.this[int index]
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    return this[index];
                }
            }
            // Replacement is not supported through either indexer; only appending is allowed.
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
                // Non-group objects are rejected with a type error, not ignored, so IList callers
                // cannot put other container objects in.
                TdmsChannelGroup cg = value as TdmsChannelGroup;
                if (cg == null)
                {
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(
                        typeof(TdmsChannelGroup),
                        value);
                }
                // Returns the index computed by the typed Add.
                return Add(cg);
            }
        }
        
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
                TdmsChannelGroup cg = value as TdmsChannelGroup;
                if (cg == null)
                {
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(
                        typeof(TdmsChannelGroup),
                        value);
                }
                // Goes through the typed Contains, so this match is by FullName as well.
                return Contains(cg);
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
                TdmsChannelGroup cg = value as TdmsChannelGroup;
                if (cg == null)
                {
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(
                        typeof(TdmsChannelGroup),
                        value);
                }
                return IndexOf(cg);
            }
        }
        void IList.Insert(int index, object value)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }
        
        /// <summary>
        /// Reported as not fixed-size because Add works, even though Insert and Remove throw.
        /// </summary>
        bool IList.IsFixedSize
        {
            get { return false; }
        }
        
        /// <summary>
        /// Not read-only, because Add succeeds; the other mutators throw individually instead.
        /// </summary>
        bool IList.IsReadOnly
        {
            get { return false; }
        }
        
        void IList.Remove(object value)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }
        
        void IList.RemoveAt(int index)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }

        #endregion

        #region IList<ITdmsContainerObject> Members

        [SuppressMessage("Microsoft.Usage", "CA2225:OperatorOverloadsHaveNamedAlternates")]

        ITdmsContainerObject IList<ITdmsContainerObject>.this[int index]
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
        
        int IList<ITdmsContainerObject>.IndexOf(ITdmsContainerObject value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }
                TdmsChannelGroup cg = value as TdmsChannelGroup;
                if (cg == null)
                {
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(
                        typeof(TdmsChannelGroup),
                        value);
                }
                return IndexOf(cg);
            }
        }
        
        void IList<ITdmsContainerObject>.Insert(int index, ITdmsContainerObject value)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }
        
        void IList<ITdmsContainerObject>.RemoveAt(int index)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }

        #endregion

        #region ICollection Members

        /// <summary>
        /// Same bounds rules as the typed CopyTo, including the empty-array exception for index 0.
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
                if (index >= array.Length &&
                    !(index == 0 && array.Length == 0))
                {
                    throw ExceptionBuilder.ArgumentGreaterThanLength("index");
                }
                if (Count > array.Length - index)
                {
                    throw ExceptionBuilder.NotEnoughCapacity();
                }
                for (int i = 0; i < Count; i++)
                {
                    // SetValue lets the array's runtime element type decide compatibility. An
                    // array that cannot hold TdmsChannelGroup throws from SetValue, after the
                    // bounds checks have passed.
                    array.SetValue(this[i], index);
                    ++index;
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
        
        bool ICollection.IsSynchronized
        {
            // Reports false, so callers should not assume that ICollection synchronization
            // guarantees apply.
            get { return false; }
        }

        // disable split comment warnings
#pragma warning disable 1591
        private static readonly object _syncRoot = new object();
#pragma warning restore 1591

        /// <summary>
        /// Returns a static object shared by every instance, not the object locked inside these
        /// methods.
        /// </summary>
        object ICollection.SyncRoot
        {
            get { return _syncRoot; }
        }

        #endregion

        #region ICollection<ITdmsContainerObject> Members

        void ICollection<ITdmsContainerObject>.Add(ITdmsContainerObject value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("value");
                }
                TdmsChannelGroup cg = value as TdmsChannelGroup;
                if (cg == null)
                {
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(
                        typeof(TdmsChannelGroup),
                        value);
                }
                // The index returned by Add is dropped because ICollection<T>.Add returns void.
                Add(cg);
            }
        }
        
        bool ICollection<ITdmsContainerObject>.Remove(ITdmsContainerObject value)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }
        
        bool ICollection<ITdmsContainerObject>.IsReadOnly
        {
            get { return false; }
        }
        
        void ICollection<ITdmsContainerObject>.Clear()
        {
            throw ExceptionBuilder.MethodNotSupported();
        }
        
        void ICollection<ITdmsContainerObject>.CopyTo(ITdmsContainerObject[] array, int arrayIndex)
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
                if (arrayIndex >= array.Length &&
                    !(arrayIndex == 0 && array.Length == 0))
                {
                    throw ExceptionBuilder.ArgumentGreaterThanLength("arrayIndex");
                }
                if (Count > array.Length - arrayIndex)
                {
                    throw ExceptionBuilder.NotEnoughCapacity();
                }
                // A TdmsChannelGroup[] at run time is filled through the typed CopyTo; any other
                // array, such as an ITdmsContainerObject[], element by element, where an array
                // that cannot hold a TdmsChannelGroup throws from SetValue.
                TdmsChannelGroup[] typedArray =
                    array as TdmsChannelGroup[];
                if (typedArray == null)
                {
                    ((ICollection)this).CopyTo(array, arrayIndex);
                    return;
                }
                // Bounds were already checked above; the typed overload repeats the same checks
                // under the re-entrant lock.
                CopyTo(typedArray, arrayIndex);
            }
        }
        
        bool ICollection<ITdmsContainerObject>.Contains(ITdmsContainerObject item)
        {
            lock (SyncLock.SyncRoot)
            {
                if (item == null)
                {
                    throw ExceptionBuilderBase.ArgumentNull("item");
                }
                TdmsChannelGroup cg = item as TdmsChannelGroup;
                if (cg == null)
                {
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(
                        typeof(TdmsChannelGroup),
                        item);
                }
                return Contains(cg);
            }
        }
        
        #endregion

        #region IEnumerable Members

        IEnumerator IEnumerable.GetEnumerator()
        {
            // In an iterator, the lock is taken on the first MoveNext and held until the loop ends
            // or the enumerator is disposed. Other threads that lock on SyncLock.SyncRoot wait for
            // that whole time.
            lock (SyncLock.SyncRoot)
            {
                // Count is re-read on each pass. An Add made on the enumerating thread during the
                // loop is therefore included.
                for (int i = 0; i < Count; i++)
                {
                    yield return this[i];
                }
            }
        }

        #endregion

        #region IEnumerable<ITdmsContainerObject> Members

        IEnumerator<ITdmsContainerObject> IEnumerable<ITdmsContainerObject>.GetEnumerator()
        {
            // Same locking behavior as the non-generic enumerator. Dispose the enumerator, for
            // example with foreach, so the lock is released.
            lock (SyncLock.SyncRoot)
            {
                for (int i = 0; i < Count; i++)
                {
                    yield return this[i];
                }
            }
        }

        #endregion
    }
}
