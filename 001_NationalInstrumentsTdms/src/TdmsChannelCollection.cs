using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using NationalInstruments.Restricted;
using NationalInstruments.Tdms.Internal;

namespace NationalInstruments.Tdms
{
    /// <summary>
    /// Represents a collection of TdmsChannel objects.
    /// </summary>
    [DebuggerDisplay("Count={Count}")]
    public sealed class TdmsChannelCollection : IList, IList<ITdmsContainerObject>
    {
        // Initialize the sync root.
        private static readonly object s_syncRoot = new object();
        private TdmsChannelGroup m_channelGroup;
        private string m_filePath = string.Empty;
        private List<TdmsChannel> m_innerChannelList = new List<TdmsChannel>();

        /// <summary>
        /// Loads every channel handle of the group once, at construction; later channels only enter
        /// through Add. Each channel is linked to the one loaded just before it, so the first
        /// channel has no link and the order of the handle array decides the chain.
        /// </summary>
        internal TdmsChannelCollection(string filePath, TdmsChannelGroup channelGroup)
        {
            m_filePath = filePath;
            m_channelGroup = channelGroup;

            ChannelHandle[] channelHandles = TdmsChannelHelper.GetChannels(m_channelGroup.Handle);
            TdmsChannel previousChannel = null;
            for (int index = 0; index < channelHandles.Length; index++)
            {
                // All channels share the collection's file path and group, so they resolve
                // against the same open file.
                TdmsChannel channel = new TdmsChannel(m_filePath, m_channelGroup, channelHandles[index]);
                // InternalAdd skips the lock, the null check and AttachToGroup that Add performs;
                // the channels built here already carry the file path and group.
                InternalAdd(channel);

                // The first channel has nothing before it, so only channels from the second one on
                // get a link.
                if (previousChannel != null)
                {
                    channel.SetLinkedChannel(previousChannel);
                }
                previousChannel = channel;
            }
        }

        #region IList Members

        /// <summary>
        /// Gets the <see cref="TdmsChannel"/> object at the specified index.
        /// </summary>
        /// <exception cref="ArgumentOutOfRangeException">
        /// 	<para>
        /// <paramref name="index"/> is less than 0.
        /// </para>
        /// 	<para>- or -</para>
        /// 	<para>
        /// <paramref name="index"/> is greater than
        /// <see cref="TdmsChannelCollection.Count"/> minus 1.
        /// </para>
        /// </exception>
        public TdmsChannel this[int index]
        {
            get
            {
                // SyncLock.SyncRoot is the lock for every member here, so an index check and the
                // read that follows it see the same list length.
                lock(SyncLock.SyncRoot)
                {
                    if (index < 0)
                        throw ExceptionBuilder.ArgumentLessThanZero("index");
                    // Count takes the same lock again; a thread may re-enter a lock it already
                    // holds, so the nested call does not block.
                    if (index >= this.Count)
                        throw ExceptionBuilder.ArgumentGreaterThanCount("index");
                    return m_innerChannelList[index];
                }
            }
        }

        /// <summary>
        /// Gets a <see cref="TdmsChannel"/> by channel name.
        /// </summary>
        public TdmsChannel this[string name]
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    // A null or empty name throws rather than returning null, so null from this
                    // indexer always means a non-empty name with no match.
                    if (name == null)
                        throw ExceptionBuilderBase.ArgumentNull("name");
                    if (name.Length == 0)
                        throw ExceptionBuilderBase.EmptyString("name");

                    // Matches on InternalName with ordinal, case-sensitive string equality and
                    // returns the first hit, so of two channels sharing a name only the earlier
                    // one is found.
                    foreach(TdmsChannel channel in m_innerChannelList)
                    {
                        if (channel.InternalName == name)
                            return channel;
                    }

                    return null;
                }
            }
        }

        /// <summary>
        /// Adds an object to the <see cref="TdmsChannelCollection"/>.
        /// </summary>
        /// <param name="value">The object to add to the <see cref="TdmsChannelCollection"/></param>
        /// <returns>The zero-based index at which the new item has been added.</returns>
        /// <exception cref="ArgumentNullException">
        /// 	<para><paramref name="value"/> is a null reference (<see langword="Nothing"/> in Visual Basic).</para>
        /// </exception>
        public int Add(TdmsChannel value)
        {
            lock(SyncLock.SyncRoot)
            {
                if (value == null)
                    throw ExceptionBuilderBase.ArgumentNull("value");

                // The channel is bound to this collection's file and group before it joins the
                // list, so a channel is never visible here while still bound elsewhere.
                value.AttachToGroup(m_filePath, m_channelGroup);
                m_innerChannelList.Add(value);

                // The new item is the last slot of the inner list.
                return m_innerChannelList.Count - 1;
            }
        }

        private void InternalAdd(TdmsChannel value)
        {
            m_innerChannelList.Add(value);
        }

        /// <summary>Determines whether <see cref="TdmsChannelCollection"/> contains a specific element.</summary>
        /// <param name="item">The object to locate in <see cref="TdmsChannelCollection"/>.</param>
        /// <returns><see langword="true"/> if the <see cref="TdmsChannel"/> is found in the <see cref="TdmsChannelCollection"/>; otherwise, <see langword="false"/>.</returns>
        /// <exception cref="ArgumentNullException">
        /// 	<para><paramref name="item"/> is a null reference (<see langword="Nothing"/> in Visual Basic).</para>
        /// </exception>
        public bool Contains(TdmsChannel item)
        {
            lock (SyncLock.SyncRoot)
            {
                if (item == null)
                    throw ExceptionBuilderBase.ArgumentNull("item");

                // Membership is decided by FullName, not by reference, so a different channel
                // object with the same full name counts as contained.
                string fullName = item.FullName;
                foreach(TdmsChannel channel in m_innerChannelList)
                {
                    if (fullName == channel.FullName)
                        return true;
                }

                return false;
            }
        }

        /// <summary>
        /// Checks if a <see cref="TdmsChannel"/> with a given name is contained in the collection.
        /// </summary>
        /// <param name="name">The name of the <see cref="TdmsChannel"/> to locate.</param>
        /// <returns><see langword="true"/> if a <see cref="TdmsChannel"/> with the given name is found in the <see cref="TdmsChannelCollection"/>; otherwise, <see langword="false"/>.</returns>
        public bool Contains(string name)
        {
            lock (SyncLock.SyncRoot)
            {
                if (name == null)
                    throw ExceptionBuilderBase.ArgumentNull("name");
                if (name.Length == 0)
                    throw ExceptionBuilderBase.EmptyString("name");

                // Unlike Contains(TdmsChannel), this compares InternalName, so the two overloads
                // can disagree for the same channel.
                foreach(TdmsChannel channel in m_innerChannelList)
                {
                    if (channel.InternalName == name)
                        return true;
                }

                return false;
            }
        }

        /// <summary>
        /// Determines the index of a specific item in the <see cref="TdmsChannelCollection"/>.
        /// </summary>
        /// <param name="value">The object to locate in the <see cref="TdmsChannelCollection"/>.</param>
        /// <returns>The index of <paramref name="value"/> if found in the list; otherwise, -1.</returns>
        /// <exception cref="ArgumentNullException">
        /// 	<para><paramref name="value"/> is a null reference (<see langword="Nothing"/> in Visual Basic).</para>
        /// </exception>
        public int IndexOf(TdmsChannel value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                    throw ExceptionBuilderBase.ArgumentNull("value");

                // Equality is by FullName, as in Contains(TdmsChannel); the first matching
                // position is returned.
                string fullName = value.FullName;
                for (int index = 0; index < this.m_innerChannelList.Count; index++)
                {
                    if (fullName == m_innerChannelList[index].FullName)
                        return index;
                }

                return -1;
            }
        }

        #endregion IList Members

        #region ICollection Members

        /// <summary>Gets the number of elements actually contained in the <see cref="TdmsChannelCollection"/>.</summary>
        /// <value>The number of elements actually contained in the <see cref="TdmsChannelCollection"/>.</value>
        public int Count
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    return m_innerChannelList.Count;
                }
            }
        }

        /// <summary>
        /// Copies the entire <see cref="TdmsChannelCollection"/> to a one-dimensional
        /// <see cref="TdmsChannel"/> array, starting at the specified index of the target array.
        /// </summary>
        /// <param name="array">
        /// The one-dimensional <see cref="TdmsChannel"/> array that is the destination of the elements
        /// copied from <see cref="TdmsChannelCollection"/>.
        /// </param>
        /// <param name="arrayIndex">
        /// The zero-based index in <paramref name="array"/> at which copying begins.
        /// </param>
        /// <exception cref="ArgumentNullException">
        /// 	<para><paramref name="array"/> is a null reference (<see langword="Nothing"/> in Visual Basic).</para>
        /// </exception>
        /// <exception cref="ArgumentOutOfRangeException">
        /// 	<para>
        /// <paramref name="arrayIndex"/> is less than zero.
        /// </para>
        /// 	<para>- or -</para>
        /// 	<para>
        /// <paramref name="arrayIndex"/> is equal to or greater than the length of <paramref name="array" />
        /// (<see cref="T:System.Array.Length" />).
        /// </para>
        /// </exception>
        /// <exception cref="ArgumentException">
        /// Number of elements in this <see cref="TdmsChannelCollection"/> is greater than the
        /// available space from <paramref name="arrayIndex"/> to the end of the destination
        /// <paramref name="array"/>.
        /// </exception>
        public void CopyTo(TdmsChannel[] array, int arrayIndex)
        {
            lock (SyncLock.SyncRoot)
            {
                if (array == null)
                    throw ExceptionBuilderBase.ArgumentNull("array");
                if (arrayIndex < 0)
                    throw ExceptionBuilder.ArgumentLessThanZero("arrayIndex");
                // Allows arrayIndex equal to the length only when both are zero, so copying an
                // empty collection into an empty array succeeds. For example, a 3-slot array with
                // arrayIndex 3 throws, while a 0-slot array with arrayIndex 0 passes.
                if (arrayIndex >= array.Length && (arrayIndex != 0 || array.Length != 0))
                    throw ExceptionBuilder.ArgumentGreaterThanLength("arrayIndex");
                // Space left is array.Length minus arrayIndex; with 5 slots, arrayIndex 3 and 3
                // channels, 3 > 2 throws before any element is written.
                if (this.Count > array.Length - arrayIndex)
                    throw ExceptionBuilder.NotEnoughCapacity();

                for (int index = 0; index < this.Count; index++)
                {
                    // The indexer re-checks bounds under the same re-entered lock on each pass, so
                    // the copy cannot outrun the list.
                    array[arrayIndex] = this[index];
                    arrayIndex++;
                }
            }
        }

        /// <summary>
        /// Returns a <see cref="String"/> that represents the current
        /// <see cref="TdmsChannelCollection"/>.
        /// </summary>
        /// <returns>
        /// A <see cref="String"/> that represents the current <see cref="TdmsChannelCollection"/>.
        /// </returns>
        public override string ToString()
        {
            lock (SyncLock.SyncRoot)
            {
                return string.Format(
                    System.Globalization.CultureInfo.InvariantCulture,
                        "{0}: Count={1}",
                        GetType().Name, Count);
            }
        }

        #endregion ICollection Members

        #region IList Explicit Members

        object IList.this[int index]
        {
            get
            {
                lock (SyncLock.SyncRoot)
                {
                    // Re-enters the lock held by the typed indexer; the out-of-range exceptions
                    // come from there.
                    return this[index];
                }
            }
            set
            {
                // Channels cannot be replaced by position; every IList member that removes or
                // replaces items throws, and only adding is allowed.
                throw ExceptionBuilder.MethodNotSupported();
            }
        }

        int IList.Add(object value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                    throw ExceptionBuilderBase.ArgumentNull("value");

                // A non-null value of any other type is reported as unsupported rather than
                // returning -1 or false, which differs from the usual IList behaviour.
                TdmsChannel typedValue = value as TdmsChannel;
                if (typedValue == null)
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(typeof(TdmsChannel), value);

                return Add(typedValue);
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
                    throw ExceptionBuilderBase.ArgumentNull("value");

                TdmsChannel typedValue = value as TdmsChannel;
                if (typedValue == null)
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(typeof(TdmsChannel), value);

                return Contains(typedValue);
            }
        }

        int IList.IndexOf(object value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                    throw ExceptionBuilderBase.ArgumentNull("value");

                TdmsChannel typedValue = value as TdmsChannel;
                if (typedValue == null)
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(typeof(TdmsChannel), value);

                return IndexOf(typedValue);
            }
        }

        void IList.Insert(int index, object value)
        {
            throw ExceptionBuilder.MethodNotSupported();
        }

        bool IList.IsFixedSize
        {
            // False even though Insert, Remove and Clear throw, because Add still grows the list.
            get { return false; }
        }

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

        #endregion IList Explicit Members

        #region IList<ITdmsContainerObject> Members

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
                    throw ExceptionBuilderBase.ArgumentNull("value");

                TdmsChannel typedValue = value as TdmsChannel;
                if (typedValue == null)
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(typeof(TdmsChannel), value);

                return IndexOf(typedValue);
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

        #endregion IList<ITdmsContainerObject> Members

        #region ICollection Explicit Members

        void ICollection.CopyTo(Array array, int index)
        {
            lock (SyncLock.SyncRoot)
            {
                if (array == null)
                    throw ExceptionBuilderBase.ArgumentNull("array");
                if (index < 0)
                    throw ExceptionBuilder.ArgumentLessThanZero("index");
                // Same bounds rule as the typed CopyTo: index equal to the length is accepted only
                // when both are zero.
                if (index >= array.Length && (index != 0 || array.Length != 0))
                    throw ExceptionBuilder.ArgumentGreaterThanLength("index");
                if (Count > array.Length - index)
                    throw ExceptionBuilder.NotEnoughCapacity();

                for (int i = 0; i < Count; ++i)
                {
                    // SetValue checks the element type at run time, so an array that cannot hold a
                    // TdmsChannel throws here after earlier elements may already have been
                    // written.
                    array.SetValue(this[i], index++);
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
            // Reports false although every member locks; callers locking on ICollection.SyncRoot
            // get s_syncRoot, which is not the SyncLock.SyncRoot object taken inside these
            // members.
            get { return false; }
        }

        object ICollection.SyncRoot
        {
            // s_syncRoot is static, so this one object is shared by every collection instance.
            get { return s_syncRoot; }
        }

        #endregion ICollection Explicit Members

        #region ICollection<ITdmsContainerObject> Explicit Members

        void ICollection<ITdmsContainerObject>.Add(ITdmsContainerObject value)
        {
            lock (SyncLock.SyncRoot)
            {
                if (value == null)
                    throw ExceptionBuilderBase.ArgumentNull("value");

                TdmsChannel typedValue = value as TdmsChannel;
                if (typedValue == null)
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(typeof(TdmsChannel), value);

                // The index returned by Add is dropped because ICollection.Add returns void.
                Add(typedValue);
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
                    throw ExceptionBuilderBase.ArgumentNull("array");
                if (arrayIndex < 0)
                    throw ExceptionBuilder.ArgumentLessThanZero("arrayIndex");
                if (arrayIndex >= array.Length && (arrayIndex != 0 || array.Length != 0))
                    throw ExceptionBuilder.ArgumentGreaterThanLength("arrayIndex");
                if (Count > array.Length - arrayIndex)
                    throw ExceptionBuilder.NotEnoughCapacity();

                // A TdmsChannel[] at run time is filled through the typed CopyTo; any other array,
                // such as an ITdmsContainerObject[], element by element, where an array that
                // cannot hold a TdmsChannel throws from SetValue.
                TdmsChannel[] typedArray = array as TdmsChannel[];
                if (typedArray == null)
                {
                    ((ICollection)this).CopyTo(array, arrayIndex);
                    return;
                }

                this.CopyTo(typedArray, arrayIndex);
            }
        }

        bool ICollection<ITdmsContainerObject>.Contains(ITdmsContainerObject item)
        {
            lock (SyncLock.SyncRoot)
            {
                if (item == null)
                    throw ExceptionBuilderBase.ArgumentNull("item");

                TdmsChannel typedItem = item as TdmsChannel;
                if (typedItem == null)
                    throw ExceptionBuilderBase.TypedCollectionDoesNotSupportType(typeof(TdmsChannel), item);

                return Contains(typedItem);
            }
        }

        #endregion ICollection<ITdmsContainerObject> Explicit Members

        #region IEnumerable Explicit Members

        IEnumerator IEnumerable.GetEnumerator()
        {
            // With yield return, the lock is taken on the first MoveNext, not when GetEnumerator
            // is called, and held until the loop ends or the enumerator is disposed. A foreach
            // body that waits on another thread needing this lock would block that thread until
            // the enumeration finishes.
            lock (SyncLock.SyncRoot)
            {
                // Count is read on each pass, so a channel added on the same thread during
                // enumeration is also yielded.
                for (int index = 0; index < this.Count; index++)
                {
                    yield return this[index];
                }
            }
        }

        #endregion IEnumerable Explicit Members

        #region IEnumerable<ITdmsContainerObject> Explicit Members

        IEnumerator<ITdmsContainerObject> IEnumerable<ITdmsContainerObject>.GetEnumerator()
        {
            // Same locking as the non-generic enumerator: the lock is held from the first MoveNext
            // until the end or disposal.
            lock (SyncLock.SyncRoot)
            {
                for (int index = 0; index < this.Count; index++)
                {
                    yield return this[index];
                }
            }
        }

        #endregion IEnumerable<ITdmsContainerObject> Explicit Members
    } // end of TdmsChannelCollection
}
