// Stand-in for the data converter of the maker's common library, which can't be had here.
using System;
using System.Globalization;

namespace NationalInstruments
{
    /// <summary>
    /// Converts values between types.
    /// </summary>
    public static class DataConverter
    {
        /// <summary>
        /// Converts value to TResult. bool[] and byte[] convert element by element (true is 1, any
        /// non-zero byte is true); other values go through System.Convert.
        /// </summary>
        public static TResult Convert<TResult>(object value)
        {
            if (value is bool[] && typeof(TResult) == typeof(byte[]))
            {
                return (TResult)(object)Array.ConvertAll((bool[])value, delegate(bool b) { return b ? (byte)1 : (byte)0; });
            }

            if (value is byte[] && typeof(TResult) == typeof(bool[]))
            {
                return (TResult)(object)Array.ConvertAll((byte[])value, delegate(byte b) { return b != 0; });
            }

            return (TResult)System.Convert.ChangeType(value, typeof(TResult), CultureInfo.InvariantCulture);
        }
    }
}
