using System;
using System.Runtime.InteropServices;

namespace NationalInstruments.Tdms.Internal
{
    /// <summary>
    /// Conversions between the managed types and the forms the native library takes: pointer
    /// arrays, property value buffers and TdmsTimestamp. Also builds the full names that the
    /// collections compare.
    /// </summary>
    internal static class TdmsDataConverter
    {
        /// <summary>
        /// Length of one DateTime tick in seconds.
        /// </summary>
        internal const double SecondsPerDateTimeTick = 1e-7;

        /// <summary>
        /// Length in seconds of one unit (2^-64 s) of a PrecisionDateTime's fractional seconds.
        /// </summary>
        internal const double SecondsPerFraction = 1.0 / 18446744073709551616.0;

        /// <summary>
        /// A TdmsTimestamp counts whole seconds (SignedValue) from 1904-01-01 00:00 UTC and the
        /// fraction of a second (UnsignedValue) in units of 2^-64 s. One DateTime tick is 2^64 / 10^7
        /// of those units.
        /// </summary>
        private const decimal FractionsPerTick = 1844674407370.9551616m;

        /// <summary>
        /// Seconds from 0001-01-01, where DateTime and PrecisionDateTime count from, to 1904-01-01.
        /// </summary>
        private static readonly long TdmsEpochSeconds = new DateTime(1904, 1, 1).Ticks / TimeSpan.TicksPerSecond;

        #region Pointer Arrays

        internal static IntPtr[] ChannelHandleArrayToIntPtrArray(ChannelHandle[] channels)
        {
            IntPtr[] pointers = new IntPtr[channels.Length];
            for (int i = 0; i < channels.Length; i++)
            {
                pointers[i] = channels[i].GetHandleValue();
            }
            return pointers;
        }

        internal static string[] IntPtrArrayToAnsiStringArray(IntPtr[] pointers)
        {
            string[] strings = new string[pointers.Length];
            for (int i = 0; i < pointers.Length; i++)
            {
                strings[i] = Marshal.PtrToStringAnsi(pointers[i]);
            }
            return strings;
        }

        /// <summary>
        /// The caller frees each pointer with Marshal.FreeHGlobal.
        /// </summary>
        internal static IntPtr[] StringArrayToAnsiIntPtrArray(string[] strings)
        {
            IntPtr[] pointers = new IntPtr[strings.Length];
            for (int i = 0; i < strings.Length; i++)
            {
                pointers[i] = Marshal.StringToHGlobalAnsi(strings[i]);
            }
            return pointers;
        }

        /// <summary>
        /// Reads each property value from the buffer the library returned for it, as its type
        /// says: integers and floats in native byte order, a Boolean as one byte, a String as the
        /// NUL-terminated ANSI text itself, a DateTime as a TdmsTimestamp.
        /// </summary>
        internal static object[] IntPtrPropertyArrayToObjectArray(IntPtr[] values, TdmsPropertyDataType[] types, DateTimeKind kind)
        {
            object[] objects = new object[values.Length];
            for (int i = 0; i < values.Length; i++)
            {
                IntPtr value = values[i];
                switch (types[i])
                {
                    case TdmsPropertyDataType.Int8:
                        objects[i] = (sbyte)Marshal.ReadByte(value);
                        break;
                    case TdmsPropertyDataType.UInt8:
                        objects[i] = Marshal.ReadByte(value);
                        break;
                    case TdmsPropertyDataType.Int16:
                        objects[i] = Marshal.ReadInt16(value);
                        break;
                    case TdmsPropertyDataType.UInt16:
                        objects[i] = (ushort)Marshal.ReadInt16(value);
                        break;
                    case TdmsPropertyDataType.Int32:
                        objects[i] = Marshal.ReadInt32(value);
                        break;
                    case TdmsPropertyDataType.UInt32:
                        objects[i] = (uint)Marshal.ReadInt32(value);
                        break;
                    case TdmsPropertyDataType.Int64:
                        objects[i] = Marshal.ReadInt64(value);
                        break;
                    case TdmsPropertyDataType.UInt64:
                        objects[i] = (ulong)Marshal.ReadInt64(value);
                        break;
                    case TdmsPropertyDataType.Float:
                        objects[i] = BitConverter.ToSingle(BitConverter.GetBytes(Marshal.ReadInt32(value)), 0);
                        break;
                    case TdmsPropertyDataType.Double:
                        objects[i] = BitConverter.Int64BitsToDouble(Marshal.ReadInt64(value));
                        break;
                    case TdmsPropertyDataType.String:
                        objects[i] = Marshal.PtrToStringAnsi(value);
                        break;
                    case TdmsPropertyDataType.Boolean:
                        objects[i] = Marshal.ReadByte(value) != 0;
                        break;
                    case TdmsPropertyDataType.DateTime:
                        objects[i] = TdmsDateTimeToPrecisionDateTime(ReadTimestamp(value, 0), kind);
                        break;
                    default:
                        throw ExceptionBuilder.UnsupportedTdmsDataType();
                }
            }
            return objects;
        }

        #endregion

        #region Time Stamps

        /// <summary>
        /// A Local time is stored as UTC; Utc and Unspecified times are stored as they are.
        /// </summary>
        internal static TdmsTimestamp DateTimeToTdmsDateTime(DateTime value)
        {
            if (value.Kind == DateTimeKind.Local)
            {
                value = value.ToUniversalTime();
            }

            TdmsTimestamp timestamp = new TdmsTimestamp();
            timestamp.SignedValue = value.Ticks / TimeSpan.TicksPerSecond - TdmsEpochSeconds;
            timestamp.UnsignedValue = (ulong)(value.Ticks % TimeSpan.TicksPerSecond * FractionsPerTick);
            return timestamp;
        }

        /// <summary>
        /// Same rule for the kind as DateTimeToTdmsDateTime; the fraction is kept whole.
        /// </summary>
        internal static TdmsTimestamp PrecisionDateTimeToTdmsDateTime(PrecisionDateTime value)
        {
            long seconds = value.WholeSeconds;
            if (value.Kind == DateTimeKind.Local)
            {
                seconds -= (long)TimeZoneInfo.Local.GetUtcOffset(new DateTime(seconds * TimeSpan.TicksPerSecond, DateTimeKind.Local)).TotalSeconds;
            }

            TdmsTimestamp timestamp = new TdmsTimestamp();
            timestamp.SignedValue = seconds - TdmsEpochSeconds;
            timestamp.UnsignedValue = value.FractionalSeconds;
            return timestamp;
        }

        internal static TdmsTimestamp[] DateTimeArrayToTdmsDateTimeArray(DateTime[] values)
        {
            TdmsTimestamp[] timestamps = new TdmsTimestamp[values.Length];
            for (int i = 0; i < values.Length; i++)
            {
                timestamps[i] = DateTimeToTdmsDateTime(values[i]);
            }
            return timestamps;
        }

        internal static TdmsTimestamp[] PrecisionDateTimeArrayToTdmsDateTimeArray(PrecisionDateTime[] values)
        {
            TdmsTimestamp[] timestamps = new TdmsTimestamp[values.Length];
            for (int i = 0; i < values.Length; i++)
            {
                timestamps[i] = PrecisionDateTimeToTdmsDateTime(values[i]);
            }
            return timestamps;
        }

        /// <summary>
        /// Gives local time for DateTimeKind.Local, else the UTC time with the kind asked for. The
        /// fraction is rounded to the nearest tick.
        /// </summary>
        internal static DateTime TdmsDateTimeToDateTime(TdmsTimestamp timestamp, DateTimeKind kind)
        {
            long ticks = (timestamp.SignedValue + TdmsEpochSeconds) * TimeSpan.TicksPerSecond
                + (long)Math.Round(timestamp.UnsignedValue / FractionsPerTick);
            DateTime utc = new DateTime(ticks, DateTimeKind.Utc);
            return kind == DateTimeKind.Local ? utc.ToLocalTime() : DateTime.SpecifyKind(utc, kind);
        }

        /// <summary>
        /// Same rule for the kind as TdmsDateTimeToDateTime; the fraction is kept whole.
        /// </summary>
        internal static PrecisionDateTime TdmsDateTimeToPrecisionDateTime(TdmsTimestamp timestamp, DateTimeKind kind)
        {
            long seconds = timestamp.SignedValue + TdmsEpochSeconds;
            if (kind == DateTimeKind.Local)
            {
                seconds += (long)TimeZoneInfo.Local.GetUtcOffset(new DateTime(seconds * TimeSpan.TicksPerSecond, DateTimeKind.Utc)).TotalSeconds;
            }

            return new PrecisionDateTime(seconds, timestamp.UnsignedValue, kind);
        }

        internal static DateTime[] IntPtrToDateTimeArray(IntPtr data, uint count, DateTimeKind kind)
        {
            DateTime[] values = new DateTime[count];
            for (int i = 0; i < count; i++)
            {
                values[i] = TdmsDateTimeToDateTime(ReadTimestamp(data, i), kind);
            }
            return values;
        }

        internal static PrecisionDateTime[] IntPtrToPrecisionDateTimeArray(IntPtr data, uint count, DateTimeKind kind)
        {
            PrecisionDateTime[] values = new PrecisionDateTime[count];
            for (int i = 0; i < count; i++)
            {
                values[i] = TdmsDateTimeToPrecisionDateTime(ReadTimestamp(data, i), kind);
            }
            return values;
        }

        private static TdmsTimestamp ReadTimestamp(IntPtr data, int index)
        {
            IntPtr element = new IntPtr(data.ToInt64() + (long)index * Marshal.SizeOf(typeof(TdmsTimestamp)));
            return (TdmsTimestamp)Marshal.PtrToStructure(element, typeof(TdmsTimestamp));
        }

        #endregion

        /// <summary>
        /// Samples per channel to move in one call. All of them go in one call, so a read is
        /// never cut short; the only bound is the largest array the callers build, of numChannels
        /// times the result elements, which bytesPerSample does not change.
        /// </summary>
        internal static int GetChunkSampleCount(int numChannels, uint samplesPerChannel, int bytesPerSample)
        {
            long chunk = Math.Min(samplesPerChannel, int.MaxValue / Math.Max(numChannels, 1));
            return (int)Math.Max(chunk, 1);
        }

        #region Full Names

        // Full names are TDMS object paths: each name quoted, its quotes doubled, after a '/'.

        internal static string CreateChannelGroupFullName(string path, string channelGroupName)
        {
            return path + QuoteName(channelGroupName);
        }

        internal static string CreateChannelFullName(string path, string channelGroupName, string channelName)
        {
            return CreateChannelGroupFullName(path, channelGroupName) + QuoteName(channelName);
        }

        /// <summary>
        /// Drops the channel's quoted name from the end. Going back over it, a doubled quote is
        /// part of the name; the quote after a '/' opens it.
        /// </summary>
        internal static string GetChannelGroupFullNameFromChannel(string channelFullName)
        {
            int i = channelFullName.Length - 2;
            while (channelFullName[i] != '\'' || channelFullName[i - 1] == '\'')
            {
                i -= channelFullName[i] == '\'' ? 2 : 1;
            }
            return channelFullName.Substring(0, i - 1);
        }

        internal static string CreatePropertyFullName(string path, string propertyName)
        {
            return path + QuoteName(propertyName);
        }

        internal static string CreatePropertyFullName(string path, string channelGroupName, string propertyName)
        {
            return CreateChannelGroupFullName(path, channelGroupName) + QuoteName(propertyName);
        }

        internal static string CreatePropertyFullName(string path, string channelGroupName, string channelName, string propertyName)
        {
            return CreateChannelFullName(path, channelGroupName, channelName) + QuoteName(propertyName);
        }

        private static string QuoteName(string name)
        {
            return "/'" + name.Replace("'", "''") + "'";
        }

        #endregion

        #region Types and Layouts

        /// <summary>
        /// A DateTime property reads as PrecisionDateTime, as a DateTime channel does.
        /// </summary>
        internal static Type TdmsPropertyDataTypeToType(TdmsPropertyDataType dataType)
        {
            switch (dataType)
            {
                case TdmsPropertyDataType.Int8:
                    return typeof(sbyte);
                case TdmsPropertyDataType.UInt8:
                    return typeof(byte);
                case TdmsPropertyDataType.Int16:
                    return typeof(short);
                case TdmsPropertyDataType.UInt16:
                    return typeof(ushort);
                case TdmsPropertyDataType.Int32:
                    return typeof(int);
                case TdmsPropertyDataType.UInt32:
                    return typeof(uint);
                case TdmsPropertyDataType.Int64:
                    return typeof(long);
                case TdmsPropertyDataType.UInt64:
                    return typeof(ulong);
                case TdmsPropertyDataType.Float:
                    return typeof(float);
                case TdmsPropertyDataType.Double:
                    return typeof(double);
                case TdmsPropertyDataType.String:
                    return typeof(string);
                case TdmsPropertyDataType.Boolean:
                    return typeof(bool);
                case TdmsPropertyDataType.DateTime:
                    return typeof(PrecisionDateTime);
                default:
                    throw ExceptionBuilder.UnsupportedTdmsDataType();
            }
        }

        /// <summary>
        /// The "wf_xvalues" text of a layout is the name of its member.
        /// </summary>
        internal static string TdmsWaveformLayoutToString(TdmsWaveformLayout layout)
        {
            return layout.ToString();
        }

        internal static TdmsWaveformLayout StringToTdmsWaveformLayout(string layout)
        {
            if (!Enum.IsDefined(typeof(TdmsWaveformLayout), layout))
            {
                throw ExceptionBuilder.UnknownWaveformLayout();
            }
            return (TdmsWaveformLayout)Enum.Parse(typeof(TdmsWaveformLayout), layout);
        }

        /// <summary>
        /// The "wf_time_pref" text: "relative" or "absolute".
        /// </summary>
        internal static string TdmsWaveformTimingTypeToString(TdmsWaveformTimingType timingType)
        {
            return timingType.ToString().ToLowerInvariant();
        }

        #endregion
    }
}
