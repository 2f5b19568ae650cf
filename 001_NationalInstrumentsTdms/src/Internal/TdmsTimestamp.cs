/*
 * Lays out two 64-bit fields side by side: an unsigned one at byte 0 and a signed one at byte 8.
 */
namespace NationalInstruments.Tdms.Internal
{
    using System.Runtime.InteropServices;

    [StructLayout(LayoutKind.Explicit)]
    internal struct TdmsTimestamp
    {
        [FieldOffset(0)]
        public ulong UnsignedValue;
        [FieldOffset(8)]
        public long  SignedValue;
    }
}
