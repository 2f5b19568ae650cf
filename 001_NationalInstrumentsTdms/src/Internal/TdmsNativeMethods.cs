/*
 * Declares the P/Invoke entry points through which the managed TDMS code reaches the native
 * library: opening and closing files, walking channel groups and channels, getting and setting
 * properties at file, group and channel level, and moving raw values in and out. The property and
 * data functions are overloaded once per element type, so C# overload resolution picks the native
 * buffer type from the managed argument alone. Handles returned by the create, add and open calls
 * are passed back into later calls, and the counts from the GetNum functions size the arrays that
 * the matching Get functions fill. TdmsDataConverter shapes the values that cross: times as
 * TdmsTimestamp, names and text as ANSI pointers.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace NationalInstruments.Tdms.Internal
{
    /// <summary>
    /// Declarations of the native TDMS library. Each function but TDMS_GetLibraryErrorDescription
    /// and TDMS_FreeMemory returns a status: negative is an error, zero or positive passes (see
    /// ExceptionBuilder.CheckErrorAndThrow). Strings go as ANSI; flags are 0 or 1; counts are in
    /// values, not bytes. Buffers the library hands out are freed with TDMS_FreeMemory.
    /// </summary>
    internal static class TdmsNativeMethods
    {
        /// <summary>
        /// Name of the native library, without prefix or extension (libtdmsnative.so, tdmsnative.dll).
        /// </summary>
        internal const string LibraryName = "tdmsnative";

        /// <summary>
        /// Every import here names this convention, under which the caller pops the arguments; on
        /// 32-bit x86 a mismatch with the native exports would unbalance the stack after each call.
        /// </summary>
        private const CallingConvention Cdecl = CallingConvention.Cdecl;
        /// <summary>
        /// Each string argument is converted to the system ANSI code page for the call, so
        /// characters that code page cannot hold do not survive the round trip unchanged.
        /// </summary>
        private const CharSet Ansi = CharSet.Ansi;

        // Files
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_CreateFileEx(string path, TdmsFileFormat fileFormat, TdmsByteOrder byteOrder, uint bufferingDisabled, string title, string author, string description, string url, out FileHandle file);
        /// <summary>
        /// readOnly goes as an int and bufferingDisabled as a uint; the handle arrives through the
        /// out parameter, and the int return is the status to check.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_OpenFileEx(string path, int readOnly, uint bufferingDisabled, out FileHandle file);
        /// <summary>
        /// Saves through the handle the file was created or opened with, not by path.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SaveFile(FileHandle file);
        /// <summary>
        /// HandleRef passes the raw handle while keeping its wrapper object reachable until the
        /// native call returns, so the garbage collector cannot reclaim the wrapper mid-call.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_CloseFile(HandleRef file);
        /// <summary>
        /// C# chooses between this overload and the HandleRef one by the static type of the
        /// argument; both reach the same native function.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_CloseFile(FileHandle file);
        /// <summary>
        /// Works on a path, so it needs no FileHandle.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_DefragmentFile(string path);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileFormat(string path, out TdmsFileFormat fileFormat);
        /// <summary>
        /// The target format goes as the enum's integer value, so a value cast from outside the
        /// defined members reaches the native side as it is.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_ConvertFileFormat(string path, TdmsFileFormat fileFormat);

        // Channel groups and channels
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AddChannelGroup(FileHandle file, string name, string description, out ChannelGroupHandle group);
        /// <summary>
        /// The uint count sizes the IntPtr[] for TDMS_GetChannelGroups and has to be converted to
        /// the UIntPtr that call takes.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetNumChannelGroups(FileHandle file, out uint numGroups);
        /// <summary>
        /// IntPtr is blittable, so the marshaler pins the array and the native side writes the
        /// group pointers straight into it.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroups(FileHandle file, IntPtr[] groups, UIntPtr numGroups);
        /// <summary>
        /// Groups are closed only through a HandleRef, which keeps the wrapping object alive for
        /// the length of the call.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_CloseChannelGroup(HandleRef group);
        /// <summary>
        /// dataType travels as its integer value; description and unitString each become a
        /// temporary ANSI copy that the marshaler releases after the call.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AddChannel(ChannelGroupHandle group, TdmsDataType dataType, string name, string description, string unitString, out ChannelHandle channel);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetNumChannels(ChannelGroupHandle group, out uint numChannels);
        /// <summary>
        /// These are raw pointers; going the other way,
        /// TdmsDataConverter.ChannelHandleArrayToIntPtrArray turns ChannelHandle objects into such
        /// pointers for the multi-channel append.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannels(ChannelGroupHandle group, IntPtr[] channels, UIntPtr numChannels);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_CloseChannel(HandleRef channel);
        /// <summary>
        /// The count is a ulong, while TDMS_GetDataValuesEx takes a UIntPtr numValues that is 32
        /// bits wide in a 32-bit process, so a longer channel has to be read in windows by
        /// firstValue.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetNumDataValues(ChannelHandle channel, out ulong numValues);
        /// <summary>
        /// The typed overloads below pass only an address, so the native side cannot see the
        /// element type; the type read here is what the caller matches it against.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataType(ChannelHandle channel, out TdmsDataType dataType);
        /// <summary>
        /// Works on plain uint values rather than TdmsDataType, so any number can be passed in.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_ConvertToFullType(uint dataType, out uint fullType, out int isFullType);
        /// <summary>
        /// With a string return the marshaler would free the native text with CoTaskMemFree after
        /// copying it; returning IntPtr leaves the caller to read it, for example with
        /// Marshal.PtrToStringAnsi.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern IntPtr TDMS_GetLibraryErrorDescription(int errorCode);
        /// <summary>
        /// Returns nothing, so no status check follows it; memory from Marshal.StringToHGlobalAnsi,
        /// as TdmsDataConverter.StringArrayToAnsiIntPtrArray makes it, goes to Marshal.FreeHGlobal
        /// instead.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern void TDMS_FreeMemory(IntPtr memory);

        // File properties
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetFileProperty(FileHandle file, string name, TdmsPropertyDataType dataType, sbyte[] value);
        /// <summary>
        /// The setters pass the array's first element by address, so a one-element array carries a
        /// single value; byte[] pairs with UInt8 as sbyte[] pairs with Int8, the way
        /// TdmsDataConverter reads them back.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetFileProperty(FileHandle file, string name, TdmsPropertyDataType dataType, byte[] value);
        /// <summary>
        /// The element type picks the overload at compile time while dataType crosses as a separate
        /// value, and nothing in the declaration ties the two together.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetFileProperty(FileHandle file, string name, TdmsPropertyDataType dataType, short[] value);
        /// <summary>
        /// TdmsDataConverter reads a UInt16 back as a short and casts it, so the bits round-trip:
        /// 65535 is read as -1 and cast back to 65535.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetFileProperty(FileHandle file, string name, TdmsPropertyDataType dataType, ushort[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetFileProperty(FileHandle file, string name, TdmsPropertyDataType dataType, int[] value);
        /// <summary>
        /// Read back through ReadInt32 and a cast, so 4294967295 returns from -1.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetFileProperty(FileHandle file, string name, TdmsPropertyDataType dataType, uint[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetFileProperty(FileHandle file, string name, TdmsPropertyDataType dataType, long[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetFileProperty(FileHandle file, string name, TdmsPropertyDataType dataType, ulong[] value);
        /// <summary>
        /// The reading side reinterprets the 32 raw bits, so a float comes back bit for bit.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetFileProperty(FileHandle file, string name, TdmsPropertyDataType dataType, float[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetFileProperty(FileHandle file, string name, TdmsPropertyDataType dataType, double[] value);
        /// <summary>
        /// A string[] is marshaled as an array of pointers to ANSI copies that are freed after the
        /// call, so text the native side keeps has to be copied there.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetFileProperty(FileHandle file, string name, TdmsPropertyDataType dataType, string[] value);
        /// <summary>
        /// Takes the form that TdmsDataConverter.DateTimeToTdmsDateTime and
        /// PrecisionDateTimeToTdmsDateTime build, both of which shift a Local time to UTC first.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetFileProperty(FileHandle file, string name, TdmsPropertyDataType dataType, TdmsTimestamp[] value);
        /// <summary>
        /// Each getter returns one value through its out parameter; size is a UIntPtr, as wide as a
        /// native pointer in both 32- and 64-bit processes.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileProperty(FileHandle file, string name, out sbyte value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileProperty(FileHandle file, string name, out byte value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileProperty(FileHandle file, string name, out short value, UIntPtr size);
        /// <summary>
        /// An out ushort takes the bits directly, without the cast TdmsDataConverter needs when it
        /// reads a raw buffer.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileProperty(FileHandle file, string name, out ushort value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileProperty(FileHandle file, string name, out int value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileProperty(FileHandle file, string name, out uint value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileProperty(FileHandle file, string name, out long value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileProperty(FileHandle file, string name, out ulong value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileProperty(FileHandle file, string name, out float value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileProperty(FileHandle file, string name, out double value, UIntPtr size);
        /// <summary>
        /// TdmsDataConverter.TdmsDateTimeToDateTime turns this into a DateTime rounded to a tick;
        /// TdmsDateTimeToPrecisionDateTime keeps the whole fraction.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileProperty(FileHandle file, string name, out TdmsTimestamp value, UIntPtr size);
        /// <summary>
        /// The StringBuilder is marshaled as a writable ANSI buffer of its capacity and copied back
        /// up to the first NUL, so its capacity is set before the call and size does not exceed it.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileProperty(FileHandle file, string name, StringBuilder value, UIntPtr size);
        /// <summary>
        /// length is ref, so the C# caller has to assign it before the call.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFileStringPropertyLength(FileHandle file, string name, ref uint length);
        /// <summary>
        /// Existence comes back as an int rather than a bool, so no Boolean marshaling width is
        /// involved.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_FilePropertyExists(FileHandle file, string name, ref int exists);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetNumFileProperties(FileHandle file, ref uint numProperties);
        /// <summary>
        /// Knowing the type picks the getter whose out slot has the right width.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFilePropertyType(FileHandle file, string name, out TdmsPropertyDataType dataType);
        /// <summary>
        /// The three arrays are parallel, numProperties long, entry i describing one property;
        /// IntPtrPropertyArrayToObjectArray reads values[i] by dataTypes[i], a Boolean as the byte
        /// there, nonzero meaning true.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetAllFilePropertiesInternal(FileHandle file, UIntPtr numProperties, IntPtr[] names, TdmsPropertyDataType[] dataTypes, IntPtr[] values);
        /// <summary>
        /// Has the GetAll form's parameter list, so the same three parallel arrays are prepared for
        /// it.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetFilePropertiesInternal(FileHandle file, UIntPtr numProperties, IntPtr[] names, TdmsPropertyDataType[] dataTypes, IntPtr[] values);

        // Channel group properties
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelGroupProperty(ChannelGroupHandle group, string name, TdmsPropertyDataType dataType, sbyte[] value);
        /// <summary>
        /// Group setters mirror the file setters overload for overload, keyed by a
        /// ChannelGroupHandle such as TDMS_AddChannelGroup returns.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelGroupProperty(ChannelGroupHandle group, string name, TdmsPropertyDataType dataType, byte[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelGroupProperty(ChannelGroupHandle group, string name, TdmsPropertyDataType dataType, short[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelGroupProperty(ChannelGroupHandle group, string name, TdmsPropertyDataType dataType, ushort[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelGroupProperty(ChannelGroupHandle group, string name, TdmsPropertyDataType dataType, int[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelGroupProperty(ChannelGroupHandle group, string name, TdmsPropertyDataType dataType, uint[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelGroupProperty(ChannelGroupHandle group, string name, TdmsPropertyDataType dataType, long[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelGroupProperty(ChannelGroupHandle group, string name, TdmsPropertyDataType dataType, ulong[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelGroupProperty(ChannelGroupHandle group, string name, TdmsPropertyDataType dataType, float[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelGroupProperty(ChannelGroupHandle group, string name, TdmsPropertyDataType dataType, double[] value);
        /// <summary>
        /// Each element gets its own temporary ANSI copy, and a null element crosses as a null
        /// pointer.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelGroupProperty(ChannelGroupHandle group, string name, TdmsPropertyDataType dataType, string[] value);
        /// <summary>
        /// Example: 1904-01-01 00:00:01.5 UTC becomes SignedValue 1 and UnsignedValue 5,000,000
        /// ticks × 1844674407370.9551616 = 2^63, half of the 2^64 fraction units.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelGroupProperty(ChannelGroupHandle group, string name, TdmsPropertyDataType dataType, TdmsTimestamp[] value);
        /// <summary>
        /// Group getters mirror the file getters: the out type selects the native overload.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupProperty(ChannelGroupHandle group, string name, out sbyte value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupProperty(ChannelGroupHandle group, string name, out byte value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupProperty(ChannelGroupHandle group, string name, out short value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupProperty(ChannelGroupHandle group, string name, out ushort value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupProperty(ChannelGroupHandle group, string name, out int value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupProperty(ChannelGroupHandle group, string name, out uint value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupProperty(ChannelGroupHandle group, string name, out long value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupProperty(ChannelGroupHandle group, string name, out ulong value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupProperty(ChannelGroupHandle group, string name, out float value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupProperty(ChannelGroupHandle group, string name, out double value, UIntPtr size);
        /// <summary>
        /// Read with Local, TdmsDateTimeToPrecisionDateTime adds the UTC offset in whole seconds,
        /// for example 3600 for a zone one hour ahead.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupProperty(ChannelGroupHandle group, string name, out TdmsTimestamp value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupProperty(ChannelGroupHandle group, string name, StringBuilder value, UIntPtr size);
        /// <summary>
        /// The ref uint needs an initial value in C#.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupStringPropertyLength(ChannelGroupHandle group, string name, ref uint length);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_ChannelGroupPropertyExists(ChannelGroupHandle group, string name, ref int exists);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetNumChannelGroupProperties(ChannelGroupHandle group, ref uint numProperties);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupPropertyType(ChannelGroupHandle group, string name, out TdmsPropertyDataType dataType);
        /// <summary>
        /// IntPtrPropertyArrayToObjectArray throws UnsupportedTdmsDataType for a type it has no
        /// case for, so one such entry fails the whole conversion.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetAllChannelGroupPropertiesInternal(ChannelGroupHandle group, UIntPtr numProperties, IntPtr[] names, TdmsPropertyDataType[] dataTypes, IntPtr[] values);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelGroupPropertiesInternal(ChannelGroupHandle group, UIntPtr numProperties, IntPtr[] names, TdmsPropertyDataType[] dataTypes, IntPtr[] values);

        // Channel properties
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelProperty(ChannelHandle channel, string name, TdmsPropertyDataType dataType, sbyte[] value);
        /// <summary>
        /// Channel setters take the same overload set again, keyed by a ChannelHandle such as
        /// TDMS_AddChannel returns.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelProperty(ChannelHandle channel, string name, TdmsPropertyDataType dataType, byte[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelProperty(ChannelHandle channel, string name, TdmsPropertyDataType dataType, short[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelProperty(ChannelHandle channel, string name, TdmsPropertyDataType dataType, ushort[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelProperty(ChannelHandle channel, string name, TdmsPropertyDataType dataType, int[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelProperty(ChannelHandle channel, string name, TdmsPropertyDataType dataType, uint[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelProperty(ChannelHandle channel, string name, TdmsPropertyDataType dataType, long[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelProperty(ChannelHandle channel, string name, TdmsPropertyDataType dataType, ulong[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelProperty(ChannelHandle channel, string name, TdmsPropertyDataType dataType, float[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelProperty(ChannelHandle channel, string name, TdmsPropertyDataType dataType, double[] value);
        /// <summary>
        /// TdmsDataConverter.StringArrayToAnsiIntPtrArray makes the same kind of pointer with
        /// StringToHGlobalAnsi, but those stay allocated until freed with Marshal.FreeHGlobal.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelProperty(ChannelHandle channel, string name, TdmsPropertyDataType dataType, string[] value);
        /// <summary>
        /// The seconds field is signed: 1903-12-31 23:59:59 UTC gives SignedValue -1 and
        /// UnsignedValue 0.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_SetChannelProperty(ChannelHandle channel, string name, TdmsPropertyDataType dataType, TdmsTimestamp[] value);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelProperty(ChannelHandle channel, string name, out sbyte value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelProperty(ChannelHandle channel, string name, out byte value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelProperty(ChannelHandle channel, string name, out short value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelProperty(ChannelHandle channel, string name, out ushort value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelProperty(ChannelHandle channel, string name, out int value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelProperty(ChannelHandle channel, string name, out uint value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelProperty(ChannelHandle channel, string name, out long value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelProperty(ChannelHandle channel, string name, out ulong value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelProperty(ChannelHandle channel, string name, out float value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelProperty(ChannelHandle channel, string name, out double value, UIntPtr size);
        /// <summary>
        /// Converted with Utc or Unspecified it keeps UTC clock values; Local shifts them by the
        /// zone's offset.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelProperty(ChannelHandle channel, string name, out TdmsTimestamp value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelProperty(ChannelHandle channel, string name, StringBuilder value, UIntPtr size);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelStringPropertyLength(ChannelHandle channel, string name, ref uint length);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_ChannelPropertyExists(ChannelHandle channel, string name, ref int exists);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetNumChannelProperties(ChannelHandle channel, ref uint numProperties);
        /// <summary>
        /// TdmsDataConverter.TdmsPropertyDataTypeToType maps the result to a managed type, DateTime
        /// to PrecisionDateTime.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelPropertyType(ChannelHandle channel, string name, out TdmsPropertyDataType dataType);
        /// <summary>
        /// IntPtrArrayToAnsiStringArray reads the names with Marshal.PtrToStringAnsi, so a null
        /// pointer yields a null name.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetAllChannelPropertiesInternal(ChannelHandle channel, UIntPtr numProperties, IntPtr[] names, TdmsPropertyDataType[] dataTypes, IntPtr[] values);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetChannelPropertiesInternal(ChannelHandle channel, UIntPtr numProperties, IntPtr[] names, TdmsPropertyDataType[] dataTypes, IntPtr[] values);

        // Raw data
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValues(ChannelHandle channel, sbyte[] values, UIntPtr numValues, int saveFile);
        /// <summary>
        /// Appends numValues elements to one channel; the saveFile flag goes with each call,
        /// separate from TDMS_SaveFile.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValues(ChannelHandle channel, byte[] values, UIntPtr numValues, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValues(ChannelHandle channel, short[] values, UIntPtr numValues, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValues(ChannelHandle channel, ushort[] values, UIntPtr numValues, int saveFile);
        /// <summary>
        /// The array is pinned, so numValues stays within its Length or the native side reads past
        /// it.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValues(ChannelHandle channel, int[] values, UIntPtr numValues, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValues(ChannelHandle channel, uint[] values, UIntPtr numValues, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValues(ChannelHandle channel, long[] values, UIntPtr numValues, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValues(ChannelHandle channel, ulong[] values, UIntPtr numValues, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValues(ChannelHandle channel, float[] values, UIntPtr numValues, int saveFile);
        /// <summary>
        /// numValues is a UIntPtr, so in a 32-bit process it cannot exceed uint.MaxValue.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValues(ChannelHandle channel, double[] values, UIntPtr numValues, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValues(ChannelHandle channel, string[] values, UIntPtr numValues, int saveFile);
        /// <summary>
        /// TdmsDataConverter.DateTimeArrayToTdmsDateTimeArray and
        /// PrecisionDateTimeArrayToTdmsDateTimeArray build this array one element at a time.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValues(ChannelHandle channel, TdmsTimestamp[] values, UIntPtr numValues, int saveFile);
        /// <summary>
        /// Takes raw channel pointers, such as ChannelHandleArrayToIntPtrArray makes, plus one
        /// values array for all of them; layout crosses as its integer value.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValuesMultiChannel(IntPtr[] channels, UIntPtr numChannels, sbyte[] values, UIntPtr numValues, TdmsDataLayout layout, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValuesMultiChannel(IntPtr[] channels, UIntPtr numChannels, byte[] values, UIntPtr numValues, TdmsDataLayout layout, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValuesMultiChannel(IntPtr[] channels, UIntPtr numChannels, short[] values, UIntPtr numValues, TdmsDataLayout layout, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValuesMultiChannel(IntPtr[] channels, UIntPtr numChannels, ushort[] values, UIntPtr numValues, TdmsDataLayout layout, int saveFile);
        /// <summary>
        /// The channels are plain IntPtr values, so nothing keeps their handle objects alive during
        /// the call unless the caller does.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValuesMultiChannel(IntPtr[] channels, UIntPtr numChannels, int[] values, UIntPtr numValues, TdmsDataLayout layout, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValuesMultiChannel(IntPtr[] channels, UIntPtr numChannels, uint[] values, UIntPtr numValues, TdmsDataLayout layout, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValuesMultiChannel(IntPtr[] channels, UIntPtr numChannels, long[] values, UIntPtr numValues, TdmsDataLayout layout, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValuesMultiChannel(IntPtr[] channels, UIntPtr numChannels, ulong[] values, UIntPtr numValues, TdmsDataLayout layout, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValuesMultiChannel(IntPtr[] channels, UIntPtr numChannels, float[] values, UIntPtr numValues, TdmsDataLayout layout, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValuesMultiChannel(IntPtr[] channels, UIntPtr numChannels, double[] values, UIntPtr numValues, TdmsDataLayout layout, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValuesMultiChannel(IntPtr[] channels, UIntPtr numChannels, string[] values, UIntPtr numValues, TdmsDataLayout layout, int saveFile);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_AppendDataValuesMultiChannel(IntPtr[] channels, UIntPtr numChannels, TdmsTimestamp[] values, UIntPtr numValues, TdmsDataLayout layout, int saveFile);
        /// <summary>
        /// Reads from position firstValue into the pinned array; GetChunkSampleCount sizes such
        /// reads: 4 channels with 3,000,000,000 samples give int.MaxValue / 4 = 536870911 per call,
        /// and 0 samples still give 1.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataValuesEx(ChannelHandle channel, ulong firstValue, UIntPtr numValues, sbyte[] values);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataValuesEx(ChannelHandle channel, ulong firstValue, UIntPtr numValues, byte[] values);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataValuesEx(ChannelHandle channel, ulong firstValue, UIntPtr numValues, short[] values);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataValuesEx(ChannelHandle channel, ulong firstValue, UIntPtr numValues, ushort[] values);
        /// <summary>
        /// The native side writes into the pinned array in place, so no copy back is needed.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataValuesEx(ChannelHandle channel, ulong firstValue, UIntPtr numValues, int[] values);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataValuesEx(ChannelHandle channel, ulong firstValue, UIntPtr numValues, uint[] values);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataValuesEx(ChannelHandle channel, ulong firstValue, UIntPtr numValues, long[] values);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataValuesEx(ChannelHandle channel, ulong firstValue, UIntPtr numValues, ulong[] values);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataValuesEx(ChannelHandle channel, ulong firstValue, UIntPtr numValues, float[] values);
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataValuesEx(ChannelHandle channel, ulong firstValue, UIntPtr numValues, double[] values);
        /// <summary>
        /// Receives one pointer per value rather than the values themselves;
        /// IntPtrArrayToAnsiStringArray reads such pointers as ANSI text.
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataValuesEx(ChannelHandle channel, ulong firstValue, UIntPtr numValues, IntPtr[] values);
        /// <summary>
        /// Only an address crosses, so the memory behind it and its size are the caller's;
        /// IntPtrToDateTimeArray reads element i at data + i × Marshal.SizeOf(TdmsTimestamp).
        /// </summary>
        [DllImport(LibraryName, CallingConvention = Cdecl, CharSet = Ansi)]
        public static extern int TDMS_GetDataValuesEx(ChannelHandle channel, ulong firstValue, UIntPtr numValues, IntPtr values);
    }
}
