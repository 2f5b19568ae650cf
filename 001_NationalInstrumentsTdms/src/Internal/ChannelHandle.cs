using System;
using System.Runtime.InteropServices;

namespace NationalInstruments.Tdms.Internal
{
    /// <summary>
    /// A safe handle for a TDMS channel that keeps the handle of the file it belongs to.
    /// </summary>
    internal class ChannelHandle : SafeHandle
    {
        /// <summary>
        /// The owning file handle is kept so the channel can check, at release time, whether the
        /// file is still open.
        /// </summary>
        private FileHandle _parentFile;

        /// <summary>
        /// Starts with a zero handle and ownsHandle true, so the runtime calls ReleaseHandle only
        /// once a real handle is set.
        /// </summary>
        private ChannelHandle()
            : base(IntPtr.Zero, true)
        {
            _parentFile = null;
        }

        internal ChannelHandle(IntPtr handle, FileHandle parentFile)
            : this()
        {
            SetHandle(handle);
            _parentFile = parentFile;
        }

        public override bool IsInvalid
        {
            // A zero handle means invalid; ReleaseHandle resets the handle to zero, so a released
            // handle reads as invalid.
            get { return handle == IntPtr.Zero; }
        }

        override protected bool ReleaseHandle()
        {
            int errorCode = 0;
            // The shared lock keeps the close from overlapping other native TDMS calls, including
            // the file close.
            lock (SyncLock.SyncRoot)
            {
                // Close the channel only while the file handle is still valid; always clear the handle.
                if (_parentFile != null && !(_parentFile.IsInvalid))
                {
                    // HandleRef keeps this object alive until the native close returns.
                    HandleRef stateHandleRef = new HandleRef(this, handle);
                    errorCode = TdmsNativeMethods.TDMS_CloseChannel(stateHandleRef);
                }

                handle = IntPtr.Zero;
            }

            // Returning false on a negative native code lets the runtime report a release failure;
            // the handle is still cleared.
            if (errorCode >= 0)
                return true;
            else
                return false;
        }

        /// <summary>
        /// Exposes the raw value without adding a reference; the caller must not use it after this
        /// handle is released.
        /// </summary>
        public IntPtr GetHandleValue()
        {
            return handle;
        }
    }
}
