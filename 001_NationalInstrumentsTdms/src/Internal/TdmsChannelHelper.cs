/*
 * Wraps native TDMS library calls for the channels of a channel group: creating and listing
 * channels, writing and reading group properties by type, and appending values to several channels
 * at once. Each native call returns an int error code, which goes to
 * ExceptionBuilder.CheckErrorAndThrow before any output is used. The untyped property methods pick
 * a typed setter or getter from a Type argument. The property-list methods first ask for the
 * property count, size their buffers from it, let the native call fill them, turn the returned
 * pointers into managed values and then release each pointer with TDMS_FreeMemory. The append
 * methods turn channel handles into raw pointers and convert Boolean and date values into native
 * forms before the call.
 */
using System;
using System.Runtime.InteropServices;

namespace NationalInstruments.Tdms.Internal
{
    internal static class TdmsChannelHelper
    {
        #region Public Static Members

        #region Channel Methods

        /// <summary>
        /// Creates a channel with the given data type, name, description and unit inside group
        /// through one native call. The handle is returned only after the error code has passed
        /// CheckErrorAndThrow.
        /// </summary>
        public static ChannelHandle AddChannel(ChannelGroupHandle group, TdmsDataType dataType, string name, string description, string unit)
        {
            ChannelHandle handle;
            
            // The native routine fills handle through the out parameter; its int result is the
            // error code checked on the next line.
            int error = TdmsNativeMethods.TDMS_AddChannel(group, dataType, name, description, unit, out handle);
            
            ExceptionBuilder.CheckErrorAndThrow(error);
            
            return handle;
        }

        /// <summary>
        /// Asks the native library how many channels the group holds; GetChannels uses this count
        /// to size its buffer.
        /// </summary>
        public static uint GetChannelCount(ChannelGroupHandle group)
        {
            uint numChannels;

            int error = TdmsNativeMethods.TDMS_GetNumChannels(group, out numChannels);

            ExceptionBuilder.CheckErrorAndThrow(error);

            return numChannels;    
        }

        /// <summary>
        /// Two-step lookup: first the count, then the handles.
        /// </summary>
        public static ChannelHandle[] GetChannels(ChannelGroupHandle group)
        {
            uint numChannels = GetChannelCount(group);

            // A group with no channels returns an empty array at once, so TDMS_GetChannels is not
            // called with a zero-length buffer.
            if (numChannels == 0)
            {
                return new ChannelHandle[0];
            }

            return GetChannelsByCount(group, numChannels);
        }

        /// <summary>
        /// Fills a buffer of raw pointers through the native call, then wraps each pointer in a
        /// ChannelHandle. The caller's count sets the buffer length, the size passed to the native
        /// side and the result length. For example, a count of 3 gives a three-slot buffer, a size
        /// argument of 3 and a three-element result.
        /// </summary>
        public static ChannelHandle[] GetChannelsByCount(ChannelGroupHandle group, uint numChannels)
        {
            // The native call writes one raw channel pointer into each slot of this buffer.
            IntPtr[] handles = new IntPtr[numChannels];

            int error = TdmsNativeMethods.TDMS_GetChannels(group, handles, (UIntPtr)numChannels);

            ExceptionBuilder.CheckErrorAndThrow(error);
            
            ChannelHandle[] returnHandles = new ChannelHandle[numChannels];

            for (uint i = 0; i < numChannels; i++)
            {
                // Each wrapper gets the owner file taken from group, so all returned handles refer
                // to the same file as the group.
                returnHandles[i] = new ChannelHandle(handles[i], group.GetOwnerFile());
            }
                        
            return returnHandles;
        }
        #endregion

        #region ChannelGroup Methods

        /// <summary>
        /// Writes a group property whose C# type is known only at run time. The branch is chosen by
        /// the type argument, and value is then unboxed to exactly that type. So a boxed Int32
        /// passed with typeof(Int64) throws InvalidCastException instead of widening.
        /// </summary>
        public static void SetPropertyUntyped(
            ChannelGroupHandle group, 
            string name, 
            Type type, 
            object value)
        {
            if (type == typeof(sbyte))
            {
                SetInt8Property(group, name, (sbyte)value);
            }
            else if (type == typeof(byte))
            {
                SetUInt8Property(group, name, (byte)value);
            }
            else if (type == typeof(Int16))
            {
                SetInt16Property(group, name, (Int16)value);
            }
            else if (type == typeof(UInt16))
            {
                SetUInt16Property(group, name, (UInt16)value);
            }
            else if (type == typeof(Int32))
            {
                SetInt32Property(group, name, (Int32)value);
            }
            else if (type == typeof(UInt32))
            {
                SetUInt32Property(group, name, (UInt32)value);
            }
            else if (type == typeof(Int64))
            {
                SetInt64Property(group, name, (Int64)value);
            }
            else if (type == typeof(UInt64))
            {
                SetUInt64Property(group, name, (UInt64)value);
            }
            else if (type == typeof(Single))
            {
                SetSingleProperty(group, name, (Single)value);
            }
            else if (type == typeof(Double))
            {
                SetDoubleProperty(group, name, (Double)value);
            }
            else if (type == typeof(String))
            {
                // String uses as instead of a cast, so a value that is not a string is passed on
                // as null rather than throwing here.
                SetStringProperty(group, name, value as string);
            }
            else if (type == typeof(Boolean))
            {
                SetBooleanProperty(group, name, (Boolean)value);
            }
            else if (type == typeof(DateTime) || type == typeof(PrecisionDateTime))
            {
                // Inside the date branch, the choice follows the runtime type of value, not the
                // type argument. So typeof(DateTime) with a boxed PrecisionDateTime still writes
                // through SetPrecisionDateTimeProperty. A value of any other type matches neither
                // test, so nothing is written and no exception is raised.
                if (value is DateTime)
                {
                    SetDateTimeProperty(group, name, (DateTime)value);

                }
                else if (value is PrecisionDateTime)
                {
                    SetPrecisionDateTimeProperty(group, name, (PrecisionDateTime)value);
                }
            }
            else
            {
                // Types outside the listed primitives, string, Boolean and the two date types end
                // here. ExceptionBuilder builds the exception, and this method throws it.
                throw ExceptionBuilder.UnknownDataType();
            }
        }

        /// <summary>
        /// The typed setters below share one pattern: the scalar is wrapped in a one-element array,
        /// passed with a matching TdmsPropertyDataType tag, and the error code is checked
        /// afterwards.
        /// </summary>
        public static void SetInt8Property(ChannelGroupHandle group, string name, sbyte value)
        {
            // Here the Int8 tag is paired with an sbyte array; each setter below pairs its own tag
            // with its own element type in the same way.
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group, 
                name, 
                TdmsPropertyDataType.Int8, 
                new sbyte[]{value});

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void SetUInt8Property(ChannelGroupHandle group, string name, byte value)
        {
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.UInt8,
                new byte[] { value });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void SetInt16Property(ChannelGroupHandle group, string name, Int16 value)
        {
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.Int16,
                new Int16[] { value });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void SetUInt16Property(ChannelGroupHandle group, string name, UInt16 value)
        {
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.UInt16,
                new UInt16[] { value });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void SetInt32Property(ChannelGroupHandle group, string name, Int32 value)
        {
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.Int32,
                new Int32[] { value });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void SetUInt32Property(ChannelGroupHandle group, string name, UInt32 value)
        {
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.UInt32,
                new UInt32[] { value });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void SetInt64Property(ChannelGroupHandle group, string name, Int64 value)
        {
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.Int64,
                new Int64[] { value });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void SetUInt64Property(ChannelGroupHandle group, string name, UInt64 value)
        {
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.UInt64,
                new UInt64[] { value });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        /// <summary>
        /// Single values are written under the Float tag.
        /// </summary>
        public static void SetSingleProperty(ChannelGroupHandle group, string name, Single value)
        {
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.Float,
                new Single[] { value });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void SetDoubleProperty(ChannelGroupHandle group, string name, Double value)
        {
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.Double,
                new Double[] { value });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void SetStringProperty(ChannelGroupHandle group, string name, String value)
        {
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.String,
                new String[] { value });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        /// <summary>
        /// Booleans are sent as a single byte under the Boolean tag.
        /// </summary>
        public static void SetBooleanProperty(ChannelGroupHandle group, string name, Boolean value)
        {
            // Convert.ToByte maps true to 1 and false to 0, so the native side receives exactly
            // one of those two byte values.
            Byte byteVal = Convert.ToByte(value);

            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.Boolean,
                new Byte[] { byteVal });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        /// <summary>
        /// The DateTime is first converted to a TdmsTimestamp by TdmsDataConverter and then written
        /// as a one-element timestamp array.
        /// </summary>
        public static void SetDateTimeProperty(ChannelGroupHandle group, string name, DateTime value)
        {
            TdmsTimestamp stamp = TdmsDataConverter.DateTimeToTdmsDateTime(value);
      
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.DateTime,
                new TdmsTimestamp[] { stamp });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        /// <summary>
        /// Works like SetDateTimeProperty, but the timestamp comes from a PrecisionDateTime. Both
        /// methods store the DateTime tag, and both getters below read the same TdmsTimestamp, so a
        /// property written one way can be read back as either date type.
        /// </summary>
        public static void SetPrecisionDateTimeProperty(ChannelGroupHandle group, string name, PrecisionDateTime value)
        {
            TdmsTimestamp stamp = TdmsDataConverter.PrecisionDateTimeToTdmsDateTime(value);
            
            int error = TdmsNativeMethods.TDMS_SetChannelGroupProperty(
                group,
                name,
                TdmsPropertyDataType.DateTime,
                new TdmsTimestamp[] { stamp });

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        /// <summary>
        /// Reads a group property into a boxed object, choosing the typed getter from type. value
        /// starts as null, and each matching branch overwrites it with the boxed result.
        /// </summary>
        public static void GetPropertyUntyped(
                ChannelGroupHandle group, 
                string name, 
                Type type, 
                System.DateTimeKind dateTimeKind,
                out object value)
        {
            value = null;

            // Each branch reads into a local of the exact requested type and then boxes it. For
            // example, typeof(UInt16) yields a boxed UInt16.
            if (type == typeof(sbyte))
            {
                sbyte localSByte = new sbyte();
                GetInt8Property(group, name, out localSByte);
                value = localSByte;
            }
            else if (type == typeof(byte))
            {
                byte localByte = new byte();
                GetUInt8Property(group, name, out localByte);
                value = localByte;
            }
            else if (type == typeof(Int16))
            {
                Int16 localInt16 = new Int16();
                GetInt16Property(group, name, out localInt16);
                value = localInt16;
            }
            else if (type == typeof(UInt16))
            {
                UInt16 localUInt16 = new UInt16();
                GetUInt16Property(group, name, out localUInt16);
                value = localUInt16;
            }
            else if (type == typeof(Int32))
            {
                Int32 localInt32 = new Int32();
                GetInt32Property(group, name, out localInt32);
                value = localInt32;
            }
            else if (type == typeof(UInt32))
            {
                UInt32 localUInt32 = new UInt32();
                GetUInt32Property(group, name, out localUInt32);
                value = localUInt32;
            }
            else if (type == typeof(Int64))
            {
                Int64 localInt64 = new Int64();
                GetInt64Property(group, name, out localInt64);
                value = localInt64;
            }
            else if (type == typeof(UInt64))
            {
                UInt64 localUInt64 = new UInt64();
                GetUInt64Property(group, name, out localUInt64);
                value = localUInt64;
            }
            else if (type == typeof(Single))
            {
                Single localSingle = new Single();
                GetSingleProperty(group, name, out localSingle);
                value = localSingle;
            }
            else if (type == typeof(Double))
            {
                Double localDouble = new Double();
                GetDoubleProperty(group, name, out localDouble);
                value = localDouble;
            }
            else if (type == typeof(String))
            {
                // No initial value is needed because GetStringProperty assigns its out parameter.
                String localString;
                GetStringProperty(group, name, out localString);
                value = localString;
            }
            else if (type == typeof(Boolean))
            {
                Boolean localBoolean = new Boolean();
                GetBooleanProperty(group, name, out localBoolean);
                value = localBoolean;
            }
            else if (type == typeof(DateTime) || type == typeof(PrecisionDateTime))
            {
                // Unlike SetPropertyUntyped, the date branch here follows the type argument,
                // because there is no value yet to inspect. dateTimeKind is used only on this
                // path.
                if (type == typeof(DateTime))
                {
                    DateTime dateTime;
                    TdmsChannelHelper.GetDateTimeProperty(group, name, dateTimeKind, out dateTime);
                    value = dateTime;
                }
                else
                {
                    PrecisionDateTime dateTime;
                    TdmsChannelHelper.GetPrecisionDateTimeProperty(group, name, dateTimeKind, out dateTime);
                    value = dateTime;
                }
            }
            else
            {
                // This is the same fallback as in SetPropertyUntyped; no typed getter matches, so
                // no native call is made before the throw.
                throw ExceptionBuilder.UnknownDataType();
            }
        }

        /// <summary>
        /// The typed getters below read straight into the caller's out variable. The last argument
        /// is the byte size of that variable, here 1 for an sbyte.
        /// </summary>
        public static void GetInt8Property(ChannelGroupHandle group, string name, out sbyte value)
        {
            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out value, (UIntPtr)1);
            
            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void GetUInt8Property(ChannelGroupHandle group, string name, out byte value)
        {
            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out value, (UIntPtr)1);

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        public static void GetInt16Property(ChannelGroupHandle group, string name, out Int16 value)
        {
            // sizeof(Int16) is 2, which gives the native side a two-byte destination.
            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out value, (UIntPtr)sizeof(Int16));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void GetUInt16Property(ChannelGroupHandle group, string name, out UInt16 value)
        {
            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out value, (UIntPtr)sizeof(UInt16));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        public static void GetInt32Property(ChannelGroupHandle group, string name, out Int32 value)
        {
            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out value, (UIntPtr)sizeof(Int32));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void GetUInt32Property(ChannelGroupHandle group, string name, out UInt32 value)
        {
            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out value, (UIntPtr)sizeof(UInt32));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }   

        public static void GetInt64Property(ChannelGroupHandle group, string name, out Int64 value)
        {
            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out value, (UIntPtr)sizeof(Int64));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        public static void GetUInt64Property(ChannelGroupHandle group, string name, out UInt64 value)
        {
            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out value, (UIntPtr)sizeof(UInt64));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }
        /// <summary>
        /// 4 is the byte size of a Single. It is written as a literal here, where the integer
        /// getters use sizeof.
        /// </summary>
        public static void GetSingleProperty(ChannelGroupHandle group, string name, out Single value)
        {
            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out value, (UIntPtr)4);

            ExceptionBuilder.CheckErrorAndThrow(error);
        }
        /// <summary>
        /// In the same way, 8 is the byte size of a Double.
        /// </summary>
        public static void GetDoubleProperty(ChannelGroupHandle group, string name, out Double value)
        {
            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out value, (UIntPtr)8);

            ExceptionBuilder.CheckErrorAndThrow(error);
        }


        /// <summary>
        /// Strings take two native calls: the first reports the stored length, and the second fills
        /// a StringBuilder sized from that length.
        /// </summary>
        public static void GetStringProperty(ChannelGroupHandle group, string name, out String value)
        {
            UInt32 length = new UInt32();
            // length is passed by ref and receives the stored string length; the error is checked
            // before the length is used.
            int error = TdmsNativeMethods.TDMS_GetChannelGroupStringPropertyLength(group, name, ref length);

            ExceptionBuilder.CheckErrorAndThrow(error);

            // The builder capacity equals the reported length; a reported length of 5 gives a
            // builder with capacity 5.
            System.Text.StringBuilder localSB = new System.Text.StringBuilder((Int32)length);

            // The size passed is one more than the reported length, so for a length of 5 the
            // native call is given a size of 6.
            error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, localSB, (UIntPtr)(length + 1));

            ExceptionBuilder.CheckErrorAndThrow(error);

            value = localSB.ToString();
        }


        /// <summary>
        /// Booleans are stored as one byte. Convert.ToBoolean turns any nonzero byte into true, so
        /// 1 and 2 both read as true and only 0 reads as false.
        /// </summary>
        public static void GetBooleanProperty(ChannelGroupHandle group, string name, out Boolean value)
        {
            Byte byteVal;
            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out byteVal, (UIntPtr)1);

            ExceptionBuilder.CheckErrorAndThrow(error);

            value = Convert.ToBoolean(byteVal);
        }

        /// <summary>
        /// Reads the raw TdmsTimestamp from the native side and converts it with TdmsDataConverter,
        /// using the caller's DateTimeKind.
        /// </summary>
        public static void GetDateTimeProperty(
            ChannelGroupHandle group,
            string name,
            System.DateTimeKind kind,
            out DateTime value)
        {
            TdmsTimestamp timeStamp;
            
            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out timeStamp, (UIntPtr)0);

            ExceptionBuilder.CheckErrorAndThrow(error);

            value = TdmsDataConverter.TdmsDateTimeToDateTime(timeStamp, kind);
        }

        /// <summary>
        /// Uses the same native read as GetDateTimeProperty, but converts the timestamp to a
        /// PrecisionDateTime instead.
        /// </summary>
        public static void GetPrecisionDateTimeProperty(
            ChannelGroupHandle group,
            string name,
            System.DateTimeKind kind,
            out PrecisionDateTime value)
        {
            TdmsTimestamp timeStamp;

            int error = TdmsNativeMethods.TDMS_GetChannelGroupProperty(group, name, out timeStamp, (UIntPtr)0);

            ExceptionBuilder.CheckErrorAndThrow(error);

            value = TdmsDataConverter.TdmsDateTimeToPrecisionDateTime(timeStamp, kind);
        }

        /// <summary>
        /// The native call reports existence through an int passed by ref.
        /// </summary>
        public static bool ChannelGroupPropertyExists(ChannelGroupHandle group, string name)
        {
            int retValue = 0;

            int error = TdmsNativeMethods.TDMS_ChannelGroupPropertyExists(group, name, ref retValue);

            ExceptionBuilder.CheckErrorAndThrow(error);

            // Convert.ToBoolean turns any nonzero result into true and 0 into false.
            return Convert.ToBoolean(retValue);
        }

        /// <summary>
        /// Returns the number of properties on the group; both GetAll methods size their buffers
        /// from it.
        /// </summary>
        public static UInt32 GetChannelGroupPropertyCount(ChannelGroupHandle group)
        {
            UInt32 numProps = 0;

            int error = TdmsNativeMethods.TDMS_GetNumChannelGroupProperties(group, ref numProps);

            ExceptionBuilder.CheckErrorAndThrow(error);

            return numProps;
        }

        /// <summary>
        /// The stored TDMS type of one property comes back through the out parameter of the native
        /// call.
        /// </summary>
        public static TdmsPropertyDataType GetChannelGroupPropertyType(ChannelGroupHandle group, string name)
        {
            TdmsPropertyDataType type;

            int error = TdmsNativeMethods.TDMS_GetChannelGroupPropertyType(group, name, out type);

            ExceptionBuilder.CheckErrorAndThrow(error);

            return type;
        }

        /// <summary>
        /// Fetches all property names and types in one native call, after sizing both arrays from
        /// the property count. null is passed for the values buffer, so only names and types are
        /// requested. The names arrive as native string pointers. They are copied into managed
        /// strings first and released with TDMS_FreeMemory only afterwards, because reading them
        /// after release would touch freed memory. For a group with 3 properties, three pointers
        /// are converted and then three are freed.
        /// </summary>
        public static void GetAllChannelGroupPropertyNamesAndTypes(
            ChannelGroupHandle group,
            out String[] names,
            out TdmsPropertyDataType[] types)
        {
            UInt32 length = GetChannelGroupPropertyCount(group);

            IntPtr[] nameHandles = new IntPtr[length];
            types = new TdmsPropertyDataType[length];
           
            // length is passed as the capacity of both output buffers, matching the sizes they
            // were just allocated with.
            int error = TdmsNativeMethods.TDMS_GetAllChannelGroupPropertiesInternal(
                group,
                (UIntPtr)length,
                nameHandles,
                types,
                null);

            ExceptionBuilder.CheckErrorAndThrow(error);

            // Converts every name pointer into a managed string before any pointer is released.
            names = TdmsDataConverter.IntPtrArrayToAnsiStringArray(nameHandles);

            for (int i = 0; i < length; i++)
            {
                TdmsNativeMethods.TDMS_FreeMemory(nameHandles[i]);
            }
        }

        /// <summary>
        /// Mirrors the names method: null is passed for names, and the values come back as native
        /// pointers. They are converted to objects using the types filled by the same call, and
        /// then each pointer is released.
        /// </summary>
        public static void GetAllChannelGroupPropertyValues(
            ChannelGroupHandle group,
            System.DateTimeKind kind,
            out Object[] values)
        {
            UInt32 length = GetChannelGroupPropertyCount(group);

            TdmsPropertyDataType[] types = new TdmsPropertyDataType[length];
            IntPtr[] valueHandles = new IntPtr[length];

            int error = TdmsNativeMethods.TDMS_GetAllChannelGroupPropertiesInternal(
                group,
                (UIntPtr)length,
                null,
                types,
                valueHandles);

            ExceptionBuilder.CheckErrorAndThrow(error);

            // types tells the converter how to read each pointer; kind is passed through to the
            // converter unchanged.
            values = TdmsDataConverter.IntPtrPropertyArrayToObjectArray(
                valueHandles,
                types,
                kind);

            // The pointers are released only after the converter has produced the managed objects.
            for (int i = 0; i < length; i++)
            {
                TdmsNativeMethods.TDMS_FreeMemory(valueHandles[i]);
            }
        }

        /// <summary>
        /// Looks up only the named properties. names.Length sets the size of the type buffer, the
        /// pointer buffer and the result. The name strings are copied into native memory as ANSI
        /// pointers for the call.
        /// </summary>
        public static void GetChannelGroupPropertyValues(
                ChannelGroupHandle group,
                String[] names,
                System.DateTimeKind kind,
                out Object[] values)
        {
            // A null names array throws NullReferenceException here, before any native memory is
            // allocated.
            UInt32 length = (UInt32)names.Length;

            TdmsPropertyDataType[] types = new TdmsPropertyDataType[length];
            IntPtr[] valueHandles = new IntPtr[length];

            IntPtr[] nameHandles = TdmsDataConverter.StringArrayToAnsiIntPtrArray(names);

            int error = TdmsNativeMethods.TDMS_GetChannelGroupPropertiesInternal(
                group,
                (UIntPtr)length,
                nameHandles,
                types,
                valueHandles);

            foreach (IntPtr intPtr in nameHandles)
            {
                // Name pointers were made on the managed side by StringArrayToAnsiIntPtrArray and
                // are freed with FreeHGlobal, not the native routine, before the error check.
                Marshal.FreeHGlobal(intPtr);
            }

            ExceptionBuilder.CheckErrorAndThrow(error);

            // The value pointers are converted and then released in the same order as in
            // GetAllChannelGroupPropertyValues.
            values = TdmsDataConverter.IntPtrPropertyArrayToObjectArray(
                valueHandles,
                types,
                kind);

            for (int i = 0; i < length; i++)
            {
                TdmsNativeMethods.TDMS_FreeMemory(valueHandles[i]);
            }
        }

        #endregion

        #region DataAccess Methods

        /// <summary>
        /// Appends one block of values to several channels in a single native call. The count
        /// passed is the length of the whole data array, not a per-channel count. layout is passed
        /// through unchanged, and saveFile is sent as 1 for true and 0 for false. The typed append
        /// methods below follow this pattern.
        /// </summary>
        public static void AppendInt8Values(ChannelHandle[] channels, sbyte[] data, TdmsDataLayout layout, bool saveFile)
        {
            // Each channel handle is turned into a raw pointer before the call.
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);

            // The channel count and the value count are sent separately. For example, two channels
            // with a ten-element array give counts of 2 and 10.
            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                data,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        public static void AppendUInt8Values(ChannelHandle[] channels, byte[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);

            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                data,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        public static void AppendInt16Values(ChannelHandle[] channels, short[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);

            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                data,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        public static void AppendUInt16Values(ChannelHandle[] channels, ushort[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);

            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                data,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        public static void AppendInt32Values(ChannelHandle[] channels, Int32[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);

            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                data,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        public static void AppendUInt32Values(ChannelHandle[] channels, UInt32[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);

            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                data,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        public static void AppendInt64Values(ChannelHandle[] channels, Int64[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);

            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                data,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        public static void AppendUInt64Values(ChannelHandle[] channels, UInt64[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);

            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                data,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        public static void AppendSingleValues(ChannelHandle[] channels, float[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);

            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                data,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        public static void AppendDoubleValues(ChannelHandle[] channels, double[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);

            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                data,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        /// <summary>
        /// Strings are passed as the managed array itself, with no conversion step like the Boolean
        /// and date methods have.
        /// </summary>
        public static void AppendStringValues(ChannelHandle[] channels, String[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);

            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                data,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        /// <summary>
        /// Booleans are converted to a byte array by DataConverter before the call.
        /// </summary>
        public static void AppendBooleanValues(ChannelHandle[] channels, Boolean[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);
            Byte[] marshalData = DataConverter.Convert<Byte[]>(data);

            // The value count comes from the original Boolean array, not from marshalData.
            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                marshalData,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);

        }

        /// <summary>
        /// Each DateTime is converted to a TdmsTimestamp first, and the value count comes from
        /// data.Length.
        /// </summary>
        public static void AppendDateTimeValues(ChannelHandle[] channels, DateTime[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);
            TdmsTimestamp[] marshalData = TdmsDataConverter.DateTimeArrayToTdmsDateTimeArray(data);

            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                marshalData,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }

        /// <summary>
        /// Works the same as AppendDateTimeValues, but the timestamps are built from
        /// PrecisionDateTime values.
        /// </summary>
        public static void AppendPrecisionDateTimeValues(ChannelHandle[] channels, PrecisionDateTime[] data, TdmsDataLayout layout, bool saveFile)
        {
            IntPtr[] handleArray = TdmsDataConverter.ChannelHandleArrayToIntPtrArray(channels);
            TdmsTimestamp[] marshalData = TdmsDataConverter.PrecisionDateTimeArrayToTdmsDateTimeArray(data);

            int error = TdmsNativeMethods.TDMS_AppendDataValuesMultiChannel(
                handleArray,
                (UIntPtr)channels.Length,
                marshalData,
                (UIntPtr)data.Length,
                layout,
                Convert.ToInt32(saveFile));

            ExceptionBuilder.CheckErrorAndThrow(error);
        }
        #endregion

        #endregion

    }
}
