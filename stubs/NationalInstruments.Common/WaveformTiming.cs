// Stand-in for the waveform timing types of the maker's common library, which can't be had here.
using System;

namespace NationalInstruments
{
    /// <summary>
    /// How the samples of a waveform are spaced in time.
    /// </summary>
    public enum WaveformSampleIntervalMode
    {
        None,
        Regular,
        Irregular,
    }

    /// <summary>
    /// Timing of a waveform in DateTime and TimeSpan. Sample i is at StartTime + TimeOffset +
    /// i * SampleInterval, or at its own time stamp when the interval is irregular.
    /// </summary>
    public sealed class WaveformTiming
    {
        public static readonly WaveformTiming Empty = new WaveformTiming(WaveformSampleIntervalMode.None, false, default(DateTime), null);

        private readonly DateTime[] timeStamps;

        private WaveformTiming(WaveformSampleIntervalMode mode, bool hasTimeStamp, DateTime startTime, DateTime[] timeStamps)
        {
            SampleIntervalMode = mode;
            HasTimeStamp = hasTimeStamp;
            StartTime = startTime;
            this.timeStamps = timeStamps;
        }

        public static WaveformTiming CreateWithIrregularInterval(DateTime[] timeStamps)
        {
            return new WaveformTiming(WaveformSampleIntervalMode.Irregular, true,
                timeStamps.Length > 0 ? timeStamps[0] : default(DateTime), (DateTime[])timeStamps.Clone());
        }

        public WaveformSampleIntervalMode SampleIntervalMode { get; private set; }

        public bool HasTimeStamp { get; private set; }

        public DateTime StartTime { get; private set; }

        /// <summary>
        /// No constructor or factory of this stub sets TimeOffset or SampleInterval, so both stay
        /// TimeSpan.Zero; Measurement Studio's WaveformTiming also offers
        /// CreateWithRegularInterval, which sets them.
        /// </summary>
        public TimeSpan TimeOffset { get; private set; }

        public TimeSpan SampleInterval { get; private set; }

        internal DateTime[] GetTimeStamps(int start, int count)
        {
            DateTime[] stamps = new DateTime[count];
            if (SampleIntervalMode == WaveformSampleIntervalMode.Irregular)
            {
                Array.Copy(timeStamps, start, stamps, 0, count);
                return stamps;
            }

            for (int i = 0; i < count; i++)
            {
                // With both spans zero, every stamp here equals StartTime, whereas in the library
                // a regular timing spaces the stamps by SampleInterval.
                stamps[i] = StartTime + TimeOffset + TimeSpan.FromTicks(SampleInterval.Ticks * (start + i));
            }

            return stamps;
        }
    }

    /// <summary>
    /// Timing of a waveform in PrecisionDateTime and PrecisionTimeSpan, laid out as WaveformTiming.
    /// </summary>
    public sealed class PrecisionWaveformTiming
    {
        public static readonly PrecisionWaveformTiming Empty = new PrecisionWaveformTiming(WaveformSampleIntervalMode.None, false,
            default(PrecisionDateTime), default(PrecisionTimeSpan), default(PrecisionTimeSpan), null);

        private readonly PrecisionDateTime[] timeStamps;

        private PrecisionWaveformTiming(WaveformSampleIntervalMode mode, bool hasTimeStamp, PrecisionDateTime startTime,
            PrecisionTimeSpan timeOffset, PrecisionTimeSpan sampleInterval, PrecisionDateTime[] timeStamps)
        {
            SampleIntervalMode = mode;
            HasTimeStamp = hasTimeStamp;
            StartTime = startTime;
            TimeOffset = timeOffset;
            SampleInterval = sampleInterval;
            this.timeStamps = timeStamps;
        }

        public static PrecisionWaveformTiming CreateWithRegularInterval(PrecisionTimeSpan sampleInterval, PrecisionDateTime startTime, PrecisionTimeSpan timeOffset)
        {
            return new PrecisionWaveformTiming(WaveformSampleIntervalMode.Regular, true, startTime, timeOffset, sampleInterval, null);
        }

        public static PrecisionWaveformTiming CreateWithNoInterval(PrecisionDateTime startTime, PrecisionTimeSpan timeOffset)
        {
            return new PrecisionWaveformTiming(WaveformSampleIntervalMode.None, true, startTime, timeOffset, default(PrecisionTimeSpan), null);
        }

        public static PrecisionWaveformTiming CreateWithIrregularInterval(PrecisionDateTime[] timeStamps)
        {
            return new PrecisionWaveformTiming(WaveformSampleIntervalMode.Irregular, true,
                timeStamps.Length > 0 ? timeStamps[0] : default(PrecisionDateTime), default(PrecisionTimeSpan),
                default(PrecisionTimeSpan), (PrecisionDateTime[])timeStamps.Clone());
        }

        public WaveformSampleIntervalMode SampleIntervalMode { get; private set; }

        public bool HasTimeStamp { get; private set; }

        public PrecisionDateTime StartTime { get; private set; }

        public PrecisionTimeSpan TimeOffset { get; private set; }

        public PrecisionTimeSpan SampleInterval { get; private set; }

        internal PrecisionDateTime[] GetTimeStamps(int start, int count)
        {
            PrecisionDateTime[] stamps = new PrecisionDateTime[count];
            if (SampleIntervalMode == WaveformSampleIntervalMode.Irregular)
            {
                Array.Copy(timeStamps, start, stamps, 0, count);
                return stamps;
            }

            // Adding the interval sample by sample keeps the sum exact.
            PrecisionDateTime time = StartTime + TimeOffset;
            for (int i = 0; i < start + count; i++)
            {
                if (i >= start)
                {
                    stamps[i - start] = time;
                }

                time += SampleInterval;
            }

            return stamps;
        }
    }
}
