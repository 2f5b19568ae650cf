/*
 * Wraps native TDMS channel calls in typed static methods: appending and reading channel values,
 * setting and reading channel properties, and querying counts, types and property names. Most
 * methods follow one pattern: turn managed input into the shape the native call takes, call
 * TdmsNativeMethods, then hand the returned error code to ExceptionBuilder.CheckErrorAndThrow.
 * Booleans travel as bytes, and DateTime and PrecisionDateTime travel as TdmsTimestamp. Strings
 * and property values that come back as unmanaged pointers are copied into managed objects and
 * then released with TDMS_FreeMemory. The object-typed SetPropertyValue and GetPropertyValue pick
 * a typed overload from a Type argument, and the bulk property readers fetch the property count
 * before sizing their buffers.
 */
using System;
using System.Text;
using System.Runtime.InteropServices;


namespace NationalInstruments.Tdms.Internal
{
	/// <summary>
	/// Stateless helper: nothing is cached between calls, so every method depends only on the
	/// ChannelHandle and arguments passed in, and the same handle can be used with any mix of these
	/// methods.
	/// </summary>
	internal static class TdmsDataAccessor
	{
		/// <summary>
		/// Appends the whole array to the channel. The element count goes to native code as a
		/// UIntPtr. The synchronize flag is passed as an int: Convert.ToInt32 maps true to 1 and
		/// false to 0. A null array throws NullReferenceException at data.Length before any native
		/// call is made.
		/// </summary>
		public static void AppendDataValues(ChannelHandle channelHandle, sbyte[] data, bool synchronize)
		{
			// The overloads below differ from this one only in element type; the native call
			// receives the managed array and its Length, so appending 5 doubles passes a count of
			// 5.
			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, data, (UIntPtr)data.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void AppendDataValues(ChannelHandle channelHandle, byte[] data, bool synchronize)
		{
			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, data, (UIntPtr)data.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void AppendDataValues(ChannelHandle channelHandle, short[] data, bool synchronize)
		{
			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, data, (UIntPtr)data.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void AppendDataValues(ChannelHandle channelHandle, ushort[] data, bool synchronize)
		{
			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, data, (UIntPtr)data.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void AppendDataValues(ChannelHandle channelHandle, int[] data, bool synchronize)
		{
			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, data, (UIntPtr)data.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void AppendDataValues(ChannelHandle channelHandle, uint[] data, bool synchronize)
		{
			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, data, (UIntPtr)data.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void AppendDataValues(ChannelHandle channelHandle, long[] data, bool synchronize)
		{
			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, data, (UIntPtr)data.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void AppendDataValues(ChannelHandle channelHandle, ulong[] data, bool synchronize)
		{
			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, data, (UIntPtr)data.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void AppendDataValues(ChannelHandle channelHandle, float[] data, bool synchronize)
		{
			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, data, (UIntPtr)data.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void AppendDataValues(ChannelHandle channelHandle, double[] data, bool synchronize)
		{
			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, data, (UIntPtr)data.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		/// <summary>
		/// Strings go through the same native entry point as the numeric arrays; how each string is
		/// laid out for native code is set by the TdmsNativeMethods signature, not here.
		/// </summary>
		public static void AppendDataValues(ChannelHandle channelHandle, string[] data, bool synchronize)
		{
			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, data, (UIntPtr)data.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void AppendDataValues(ChannelHandle channelHandle, bool[] data, bool synchronize)
		{
			// The count sent to native code is taken from the converted byte array, not from the
			// bool array, so it matches the buffer actually passed.
			byte[] byteData = DataConverter.Convert<byte[]>(data);

			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, byteData, (UIntPtr)byteData.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void AppendDataValues(ChannelHandle channelHandle, DateTime[] data, bool synchronize)
		{
			// Each DateTime is turned into a TdmsTimestamp first, and the converted array's length
			// is used as the count.
			TdmsTimestamp[] tdmsData = TdmsDataConverter.DateTimeArrayToTdmsDateTimeArray(data);

			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, tdmsData, (UIntPtr)tdmsData.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void AppendDataValues(ChannelHandle channelHandle, PrecisionDateTime[] data, bool synchronize)
		{
			// Same flow as the DateTime overload, with the PrecisionDateTime converter producing
			// the TdmsTimestamp array.
			TdmsTimestamp[] tdmsData = TdmsDataConverter.PrecisionDateTimeArrayToTdmsDateTimeArray(data);

			int errorCode = TdmsNativeMethods.TDMS_AppendDataValues(channelHandle, tdmsData, (UIntPtr)tdmsData.Length, Convert.ToInt32(synchronize));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		/// <summary>
		/// Reads number values starting at offset into a freshly allocated array of exactly that
		/// size. For example, offset 10 and number 4 give a 4-element array filled by native code.
		/// A number of 0 gives an empty array. The overloads that follow repeat this pattern for
		/// the other element types.
		/// </summary>
		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, out sbyte[] data)
		{
			data = new sbyte[number];
			int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, data);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, out byte[] data)
		{
			data = new byte[number];
			int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, data);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, out short[] data)
		{
			data = new short[number];
			int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, data);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, out ushort[] data)
		{
			data = new ushort[number];
			int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, data);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, out int[] data)
		{
			data = new int[number];
			int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, data);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, out uint[] data)
		{
			data = new uint[number];
			int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, data);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, out long[] data)
		{
			data = new long[number];
			int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, data);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, out ulong[] data)
		{
			data = new ulong[number];
			int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, data);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, out float[] data)
		{
			data = new float[number];
			int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, data);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, out double[] data)
		{
			data = new double[number];
			int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, data);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, out string[] data)
		{
			// Native code hands back one unmanaged string pointer per value instead of writing
			// characters into a managed buffer.
			IntPtr[] dataIntPtr = new IntPtr[number];
			int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, dataIntPtr);
			// If the read fails, this throws before the conversion and the freeing loop run.
			ExceptionBuilder.CheckErrorAndThrow(errorCode);

			// The strings are copied into managed memory before the pointers are released. Freeing
			// first would leave the converter reading memory that has already been returned.
			data = TdmsDataConverter.IntPtrArrayToAnsiStringArray(dataIntPtr);

			// Every pointer the native call produced is released here, one per requested value;
			// with number 3 the loop frees dataIntPtr[0] through dataIntPtr[2].
			for (long i = 0; i < (long)number; i++)
			{
				// Free the unmanaged strings.
				TdmsNativeMethods.TDMS_FreeMemory(dataIntPtr[i]);
			}
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, out bool[] data)
		{
			// Booleans are read as one byte buffer of number elements and converted to bool
			// afterwards.
			byte[] byteData = new byte[number];
			int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, byteData);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
			data = DataConverter.Convert<bool[]>(byteData);
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, DateTimeKind kind, out DateTime[] data)
		{
			// Timestamps are received into unmanaged memory sized to number timestamps: for number
			// = 3 the buffer is three times Marshal.SizeOf(TdmsTimestamp) bytes.
			IntPtr tdmsData = Marshal.AllocHGlobal((int)number * Marshal.SizeOf(typeof(TdmsTimestamp)));
			try
			{
				int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, tdmsData);
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
				// The conversion runs inside the try block so the buffer is still allocated while
				// it is read. kind is handed to the converter for the resulting DateTime values.
				data = TdmsDataConverter.IntPtrToDateTimeArray(tdmsData, number, kind);
			}
			finally
			{
				// Runs whether the read succeeded or threw, so the unmanaged buffer is released on
				// both paths.
				Marshal.FreeHGlobal(tdmsData);
			}
		}

		public static void GetDataValues(ChannelHandle channelHandle, UInt64 offset, uint number, DateTimeKind kind, out PrecisionDateTime[] data)
		{
			// Same unmanaged-buffer flow as the DateTime overload, producing PrecisionDateTime
			// values instead.
			IntPtr tdmsData = Marshal.AllocHGlobal((int)number * Marshal.SizeOf(typeof(TdmsTimestamp)));
			try
			{
				int errorCode = TdmsNativeMethods.TDMS_GetDataValuesEx(channelHandle, offset, (UIntPtr)number, tdmsData);
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
				data = TdmsDataConverter.IntPtrToPrecisionDateTimeArray(tdmsData, number, kind);
			}
			finally
			{
				Marshal.FreeHGlobal(tdmsData);
			}
		}

		//
		// Channel scalar properties
		//
		public static void SetPropertyValue(ChannelHandle channelHandle, string propertyName, Type type, object data)
		{
			// The branch is chosen by the type argument, not by the runtime type of data. The
			// casts below unbox, so data must hold exactly that type: a boxed long with
			// typeof(int) throws InvalidCastException. Each numeric branch wraps the value in a
			// one-element array and tags it with the matching TdmsPropertyDataType.
			if (type == typeof(sbyte))
			{
				sbyte property = (sbyte)data;
				int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Int8, new sbyte[] { property });
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
			}
			else if (type == typeof(byte))
			{
				byte property = (byte)data;
				int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.UInt8, new byte[] { property });
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
			}
			else if (type == typeof(short))
			{
				short property = (short)data;
				int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Int16, new short[] { property });
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
			}
			else if (type == typeof(ushort))
			{
				ushort property = (ushort)data;
				int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.UInt16, new ushort[] { property });
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
			}
			else if (type == typeof(int))
			{
				int property = (int)data;
				int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Int32, new int[] { property });
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
			}
			else if (type == typeof(uint))
			{
				uint property = (uint)data;
				int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.UInt32, new uint[] { property });
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
			}
			else if (type == typeof(long))
			{
				long property = (long)data;
				int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Int64, new long[] { property });
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
			}
			else if (type == typeof(ulong))
			{
				ulong property = (ulong)data;
				int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.UInt64, new ulong[] { property });
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
			}
			else if (type == typeof(float))
			{
				float property = (float)data;
				int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Float, new float[] { property });
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
			}
			else if (type == typeof(double))
			{
				double property = (double)data;
				int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Double, new double[] { property });
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
			}
			else if (type == typeof(string))
			{
				// Here data is read with as, so a value that is not a string becomes null instead
				// of throwing.
				string property = data as string;
				int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.String, new string[] { property });
				ExceptionBuilder.CheckErrorAndThrow(errorCode);
			}
			else if (type == typeof(bool))
			{
				// Booleans are passed on to the typed overload, which turns them into a single
				// tagged byte.
				bool property = (bool)data;
				SetChannelProperty(channelHandle, propertyName, property);
			}
			else if (type == typeof(DateTime) || type == typeof(PrecisionDateTime))
			{
				// Both time types share this branch, and the runtime type of data picks the
				// converter. When data is neither type, neither inner branch runs and no property
				// is written.
				if (data is DateTime)
				{
					DateTime property = (DateTime)data;
					SetChannelProperty(channelHandle, propertyName, property);
				}
				else if (data is PrecisionDateTime)
				{
					PrecisionDateTime property = (PrecisionDateTime)data;
					SetChannelProperty(channelHandle, propertyName, property);
				}
			}
			else
				throw ExceptionBuilder.UnknownDataType();
		}

		/// <summary>
		/// The typed setters send one value as a single-element array with a type tag; the tag must
		/// describe the array's element type, so Int8 goes with sbyte[] and UInt8 goes with byte[].
		/// </summary>
		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, sbyte property)
		{
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Int8, new sbyte[] { property });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, byte property)
		{
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.UInt8, new byte[] { property });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, short property)
		{
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Int16, new short[] { property });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, ushort property)
		{
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.UInt16, new ushort[] { property });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, int property)
		{
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Int32, new int[] { property });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, uint property)
		{
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.UInt32, new uint[] { property });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, long property)
		{
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Int64, new long[] { property });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, ulong property)
		{
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.UInt64, new ulong[] { property });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, float property)
		{
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Float, new float[] { property });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, double property)
		{
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Double, new double[] { property });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, string property)
		{
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.String, new string[] { property });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		/// <summary>
		/// Convert.ToByte maps true to 1 and false to 0, and the byte is sent under the Boolean
		/// tag.
		/// </summary>
		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, bool property)
		{
			byte propertyInternal = Convert.ToByte(property);
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.Boolean, new byte[] { propertyInternal });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		/// <summary>
		/// The DateTime is converted to a TdmsTimestamp and stored under the DateTime tag.
		/// </summary>
		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, DateTime property)
		{
			TdmsTimestamp propertyInternal = TdmsDataConverter.DateTimeToTdmsDateTime(property);
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.DateTime, new TdmsTimestamp[] { propertyInternal });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		/// <summary>
		/// PrecisionDateTime is stored under the same DateTime tag, so readers cannot tell from the
		/// stored type which managed type wrote it.
		/// </summary>
		public static void SetChannelProperty(ChannelHandle channelHandle, string propertyName, PrecisionDateTime property)
		{
			TdmsTimestamp propertyInternal = TdmsDataConverter.PrecisionDateTimeToTdmsDateTime(property);
			int errorCode = TdmsNativeMethods.TDMS_SetChannelProperty(channelHandle, propertyName, TdmsPropertyDataType.DateTime, new TdmsTimestamp[] { propertyInternal });
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		//
		// Channel getproperties
		//
		public static void GetPropertyValue(ChannelHandle channelHandle, string propertyName, Type type, DateTimeKind kind, out object data)
		{
			// Assigned up front so the out parameter has a value on every path that returns
			// normally.
			data = null;
			// Dispatches on the requested type and boxes the result into data. kind is only used
			// by the DateTime and PrecisionDateTime branches. A type outside this list throws from
			// ExceptionBuilder.UnknownDataType.
			if (type == typeof(sbyte))
			{
				sbyte property;
				GetChannelProperty(channelHandle, propertyName, out property);
				data = property;
			}
			else if (type == typeof(byte))
			{
				byte property;
				GetChannelProperty(channelHandle, propertyName, out property);
				data = property;
			}
			else if (type == typeof(short))
			{
				short property;
				GetChannelProperty(channelHandle, propertyName, out property);
				data = property;
			}
			else if (type == typeof(ushort))
			{
				ushort property;
				GetChannelProperty(channelHandle, propertyName, out property);
				data = property;
			}
			else if (type == typeof(int))
			{
				int property;
				GetChannelProperty(channelHandle, propertyName, out property);
				data = property;
			}
			else if (type == typeof(uint))
			{
				uint property;
				GetChannelProperty(channelHandle, propertyName, out property);
				data = property;
			}
			else if (type == typeof(long))
			{
				long property;
				GetChannelProperty(channelHandle, propertyName, out property);
				data = property;
			}
			else if (type == typeof(ulong))
			{
				ulong property;
				GetChannelProperty(channelHandle, propertyName, out property);
				data = property;
			}
			else if (type == typeof(float))
			{
				float property;
				GetChannelProperty(channelHandle, propertyName, out property);
				data = property;
			}
			else if (type == typeof(double))
			{
				double property;
				GetChannelProperty(channelHandle, propertyName, out property);
				data = property;
			}
			else if (type == typeof(string))
			{
				string property;
				GetChannelProperty(channelHandle, propertyName, out property);
				data = property;
			}
			else if (type == typeof(bool))
			{
				bool property;
				GetChannelProperty(channelHandle, propertyName, out property);
				data = property;
			}
			else if (type == typeof(DateTime))
			{
				DateTime property;
				GetChannelProperty(channelHandle, propertyName, kind, out property);
				data = property;
			}
			else if (type == typeof(PrecisionDateTime))
			{
				PrecisionDateTime property;
				GetChannelProperty(channelHandle, propertyName, kind, out property);
				data = property;
			}
			else
				throw ExceptionBuilder.UnknownDataType();
		}

		/// <summary>
		/// Native code writes straight into the out variable. The size argument is the managed size
		/// of the type: 1 for sbyte, 4 for int, 8 for long.
		/// </summary>
		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, out sbyte property)
		{
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out property, (UIntPtr)sizeof(sbyte));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, out byte property)
		{
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out property, (UIntPtr)sizeof(byte));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, out short property)
		{
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out property, (UIntPtr)sizeof(short));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, out ushort property)
		{
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out property, (UIntPtr)sizeof(ushort));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, out int property)
		{
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out property, (UIntPtr)sizeof(int));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, out uint property)
		{
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out property, (UIntPtr)sizeof(uint));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, out long property)
		{
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out property, (UIntPtr)sizeof(long));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, out ulong property)
		{
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out property, (UIntPtr)sizeof(ulong));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, out float property)
		{
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out property, (UIntPtr)sizeof(float));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, out double property)
		{
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out property, (UIntPtr)sizeof(double));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, out string property)
		{
			// Strings are read in two steps: first the length is queried, then a buffer of that
			// capacity is filled.
			UInt32 stringLength = 0;
			int errorCode = TdmsNativeMethods.TDMS_GetChannelStringPropertyLength(channelHandle, propertyName, ref stringLength);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);

			System.Text.StringBuilder propertyData = new System.Text.StringBuilder((int)stringLength);
			// The size passed is one more than the reported length, which leaves room for the
			// terminating null character of a C string. A 5-character value is read with a size of
			// 6.
			errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, propertyData, (UIntPtr)(stringLength + 1));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
			property = propertyData.ToString();
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, out bool property)
		{
			// The stored Boolean is read as a single byte and converted afterwards.
			byte propertyInternal;
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out propertyInternal, (UIntPtr)sizeof(byte));
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
			// Convert.ToBoolean treats any nonzero byte as true, so a stored 2 reads back as true
			// and only 0 reads as false.
			property = Convert.ToBoolean(propertyInternal);
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, DateTimeKind kind, out DateTime property)
		{
			TdmsTimestamp propertyInternal;
			// The timestamp is written directly into the out struct, and the size argument here is
			// 0. kind goes to the converter for the resulting DateTime.
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out propertyInternal, (UIntPtr)0);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
			property = TdmsDataConverter.TdmsDateTimeToDateTime(propertyInternal, kind);
		}

		public static void GetChannelProperty(ChannelHandle channelHandle, string propertyName, DateTimeKind kind, out PrecisionDateTime property)
		{
			TdmsTimestamp propertyInternal;
			// Same read as the DateTime overload; only the final conversion differs.
			int errorCode = TdmsNativeMethods.TDMS_GetChannelProperty(channelHandle, propertyName, out propertyInternal, (UIntPtr)0);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
			property = TdmsDataConverter.TdmsDateTimeToPrecisionDateTime(propertyInternal, kind);
		}

		//
		// Channel properties
		//
		public static UInt64 GetDataValueCount(ChannelHandle channelHandle)
		{
			// Returns the number of values stored in the channel as a 64-bit count.
			UInt64 numValues;
			int errorCode = TdmsNativeMethods.TDMS_GetNumDataValues(channelHandle, out numValues);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
			return numValues;
		}

		// Returns (TdmsDataType)0 if the data inside the channel handle doesn't give us a valid datatype.
		public static TdmsDataType GetDataType(ChannelHandle channelHandle)
		{
			// Unlike the other calls, this one never throws. Any nonzero error code maps to
			// (TdmsDataType)0, so callers must check for that value.
			TdmsDataType type;
			int errorCode = TdmsNativeMethods.TDMS_GetDataType(channelHandle, out type);
			if (errorCode == 0)
				return type;
			else
				return (TdmsDataType)0;
		}

		public static bool ChannelPropertyExists(ChannelHandle channelHandle, string propertyName)
		{
			// Native code writes an int flag; Convert.ToBoolean maps any nonzero value to true.
			int propertyExists = 0;
			int errorCode = TdmsNativeMethods.TDMS_ChannelPropertyExists(channelHandle, propertyName, ref propertyExists);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
			return Convert.ToBoolean(propertyExists);
		}

		public static UInt32 GetChannelPropertyCount(ChannelHandle channelHandle)
		{
			// The count is returned as UInt32 and sets the array sizes used by the bulk property
			// readers below.
			UInt32 numProperties = 0;
			int errorCode = TdmsNativeMethods.TDMS_GetNumChannelProperties(channelHandle, ref numProperties);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
			return numProperties;
		}

		public static TdmsPropertyDataType GetChannelPropertyType(ChannelHandle channelHandle, string propertyName)
		{
			TdmsPropertyDataType type;
			// Returns the stored type tag of one property, which callers can use to choose the
			// Type passed to GetPropertyValue.
			int errorCode = TdmsNativeMethods.TDMS_GetChannelPropertyType(channelHandle, propertyName, out type);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
			return type;
		}

		public static void GetAllChannelProperties(ChannelHandle channelHandle, out string[] propertyNames, out TdmsPropertyDataType[] propertyTypes)
		{
			// The count is read first because it sets the size of both output arrays before the
			// native call fills them.
			UInt32 numProperties = GetChannelPropertyCount(channelHandle);

			IntPtr[] dataNames = new IntPtr[numProperties];
			propertyTypes = new TdmsPropertyDataType[numProperties];

			// The values argument is null, so this call asks only for names and types.
			// numProperties tells native code how many slots each array has.
			int errorCode = TdmsNativeMethods.TDMS_GetAllChannelPropertiesInternal(channelHandle, (UIntPtr)numProperties, dataNames, propertyTypes, null);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);

			// Names are copied to managed strings before the loop below frees their unmanaged
			// pointers.
			propertyNames = TdmsDataConverter.IntPtrArrayToAnsiStringArray(dataNames);

			for (int i = 0; i < numProperties; i++)
			{
				// Free the unmanaged strings.
				TdmsNativeMethods.TDMS_FreeMemory(dataNames[i]);
			}
		}

		public static void GetAllChannelPropertyValues(ChannelHandle channelHandle, DateTimeKind kind, out object[] data)
		{
			// Uses the same internal native call as GetAllChannelProperties, but passes null for
			// the names and an array for the values, so only types and value pointers come back.
			UInt32 numProperties = GetChannelPropertyCount(channelHandle);
			TdmsPropertyDataType[] propertyTypes = new TdmsPropertyDataType[numProperties];
			IntPtr[] dataPtr = new IntPtr[numProperties];

			int errorCode = TdmsNativeMethods.TDMS_GetAllChannelPropertiesInternal(channelHandle, (UIntPtr)numProperties, null, propertyTypes, dataPtr);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);

			// The converter reads each pointer according to its matching entry in propertyTypes,
			// with kind applied to timestamp values. The pointers are freed only afterwards.
			data = TdmsDataConverter.IntPtrPropertyArrayToObjectArray(dataPtr, propertyTypes, kind);
			for (Int32 i = 0; i < numProperties; i++)
				TdmsNativeMethods.TDMS_FreeMemory(dataPtr[i]);
		}
		public static void GetChannelPropertyValues(ChannelHandle channelHandle, string[] propertyNames, DateTimeKind kind, out object[] data)
		{
			// The count comes from the caller's name array, so the results line up with
			// propertyNames index by index.
			UInt32 numProperties = (UInt32)propertyNames.Length;
			TdmsPropertyDataType[] propertyTypes = new TdmsPropertyDataType[numProperties];
			IntPtr[] dataPtr = new IntPtr[numProperties];
			// Names are marshaled into unmanaged ANSI strings that this method owns and must
			// release.
			IntPtr[] names = TdmsDataConverter.StringArrayToAnsiIntPtrArray(propertyNames);

			int errorCode = TdmsNativeMethods.TDMS_GetChannelPropertiesInternal(channelHandle, (UIntPtr)numProperties, names, propertyTypes, dataPtr);
			// The name buffers are released right after the call and before the error check, so
			// they are freed whether the call succeeded or not.
			foreach (IntPtr objPtr in names)
				Marshal.FreeHGlobal(objPtr);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);

			// The names were freed once the call returned; values are converted before theirs are.
			data = TdmsDataConverter.IntPtrPropertyArrayToObjectArray(dataPtr, propertyTypes, kind);
			// Value pointers come from native code and are released with TDMS_FreeMemory, not
			// FreeHGlobal, unlike the name buffers above.
			for (int i = 0; i < numProperties; i++)
				TdmsNativeMethods.TDMS_FreeMemory(dataPtr[i]);
		}

		// Converts the data type and endianness to the combined format provided by TDM Streaming; returns whether a conversion was necessary.
		public static bool ConvertToFullType(TdmsDataType channelDataType, out TdmsDataType utilizedDataType)
		{
			int conversionNecessary;
			UInt32 convertedToFullType;
			// The enum is passed as a raw UInt32, and the combined type native code returns is
			// cast back to TdmsDataType.
			int errorCode = TdmsNativeMethods.TDMS_ConvertToFullType((UInt32)channelDataType, out convertedToFullType, out conversionNecessary);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
			utilizedDataType = (TdmsDataType)convertedToFullType;
			// A nonzero flag from native code means the type had to be converted.
			if (conversionNecessary != 0)
				return true;
			else
				return false;
		}
		/// <summary>
		/// Same native call as the TdmsDataType overload, with the input and output read as
		/// TdmsPropertyDataType.
		/// </summary>
		public static bool ConvertToFullType(TdmsPropertyDataType channelDataType, out TdmsPropertyDataType utilizedDataType)
		{
			int conversionNecessary;
			UInt32 convertedToFullType;
			int errorCode = TdmsNativeMethods.TDMS_ConvertToFullType((UInt32)channelDataType, out convertedToFullType, out conversionNecessary);
			ExceptionBuilder.CheckErrorAndThrow(errorCode);
			utilizedDataType = (TdmsPropertyDataType)convertedToFullType;
			if (conversionNecessary != 0)
				return true;
			else
				return false;
		}
	}
}
