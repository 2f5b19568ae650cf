// Stand-in for the precise time types of the maker's common library, which can't be had here.
using System;

namespace NationalInstruments
{
    /// <summary>
    /// A span of time: whole seconds and a fraction of a second in units of 2^-64 s.
    /// </summary>
    public struct PrecisionTimeSpan
    {
        internal const double FractionsPerSecond = 18446744073709551616.0;

        internal readonly long wholeSeconds;
        internal readonly ulong fractionalSeconds;

        internal PrecisionTimeSpan(long wholeSeconds, ulong fractionalSeconds)
        {
            this.wholeSeconds = wholeSeconds;
            this.fractionalSeconds = fractionalSeconds;
        }

        public double TotalSeconds
        {
            get { return wholeSeconds + fractionalSeconds / FractionsPerSecond; }
        }

        public static PrecisionTimeSpan FromSeconds(double seconds)
        {
            double whole = Math.Floor(seconds);
            double fraction = (seconds - whole) * FractionsPerSecond;
            // A fraction that rounds up to a whole second carries into the seconds.
            if (fraction >= FractionsPerSecond)
            {
                return new PrecisionTimeSpan((long)whole + 1, 0);
            }

            return new PrecisionTimeSpan((long)whole, (ulong)fraction);
        }
    }

    /// <summary>
    /// A point in time: whole seconds since 0001-01-01 00:00 (the epoch of DateTime) and a fraction
    /// of a second in units of 2^-64 s, in the DateTimeKind given.
    /// </summary>
    public struct PrecisionDateTime
    {
        private readonly long wholeSeconds;
        private readonly ulong fractionalSeconds;
        private readonly DateTimeKind kind;

        public PrecisionDateTime(long wholeSeconds, ulong fractionalSeconds, DateTimeKind kind)
        {
            this.wholeSeconds = wholeSeconds;
            this.fractionalSeconds = fractionalSeconds;
            this.kind = kind;
        }

        public long WholeSeconds
        {
            get { return wholeSeconds; }
        }

        public ulong FractionalSeconds
        {
            get { return fractionalSeconds; }
        }

        public DateTimeKind Kind
        {
            get { return kind; }
        }

        public static PrecisionDateTime operator +(PrecisionDateTime time, PrecisionTimeSpan span)
        {
            ulong fraction = unchecked(time.fractionalSeconds + span.fractionalSeconds);
            long carry = fraction < span.fractionalSeconds ? 1 : 0;
            return new PrecisionDateTime(time.wholeSeconds + span.wholeSeconds + carry, fraction, time.kind);
        }
    }
}
