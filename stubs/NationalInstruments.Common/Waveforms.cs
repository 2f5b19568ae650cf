// Stand-in for the waveform types of the maker's common library, which can't be had here.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Globalization;

namespace NationalInstruments
{
    /// <summary>
    /// Samples of one channel with their channel name and timing. The scaled value of a sample
    /// is the sample itself converted to double.
    /// </summary>
    public class AnalogWaveform<TData>
    {
        private TData[] samples;
        private WaveformTiming timing = WaveformTiming.Empty;
        private PrecisionWaveformTiming precisionTiming = PrecisionWaveformTiming.Empty;

        public AnalogWaveform(int sampleCount)
        {
            samples = new TData[sampleCount];
            ChannelName = String.Empty;
        }

        public static AnalogWaveform<TData> FromArray1D(TData[] data)
        {
            AnalogWaveform<TData> waveform = new AnalogWaveform<TData>(0);
            waveform.samples = (TData[])data.Clone();
            return waveform;
        }

        public string ChannelName { get; set; }

        public int SampleCount
        {
            get { return samples.Length; }
        }

        public IList<TData> Samples
        {
            get { return samples; }
        }

        /// <summary>
        /// True once PrecisionTiming was set last; setting Timing makes it false again.
        /// </summary>
        public bool IsPrecisionTimingInitialized { get; private set; }

        public WaveformTiming Timing
        {
            get { return timing; }
            set { timing = value; IsPrecisionTimingInitialized = false; }
        }

        public PrecisionWaveformTiming PrecisionTiming
        {
            get { return precisionTiming; }
            set { precisionTiming = value; IsPrecisionTimingInitialized = true; }
        }

        public TData[] GetRawData()
        {
            return (TData[])samples.Clone();
        }

        public void GetRawData(int sampleIndex, int count, TData[] destination, int destinationIndex)
        {
            Array.Copy(samples, sampleIndex, destination, destinationIndex, count);
        }

        public double[] GetScaledData()
        {
            double[] scaled = new double[samples.Length];
            GetScaledData(0, samples.Length, scaled, 0);
            return scaled;
        }

        public void GetScaledData(int sampleIndex, int count, double[] destination, int destinationIndex)
        {
            for (int i = 0; i < count; i++)
            {
                destination[destinationIndex + i] = Convert.ToDouble(samples[sampleIndex + i], CultureInfo.InvariantCulture);
            }
        }

        public DateTime[] GetTimeStamps()
        {
            return timing.GetTimeStamps(0, samples.Length);
        }

        public PrecisionDateTime[] GetPrecisionTimeStamps()
        {
            return PrecisionTimeStamps(0, samples.Length);
        }

        public void GetPrecisionTimeStamps(int sampleIndex, int count, PrecisionDateTime[] destination, int destinationIndex)
        {
            Array.Copy(PrecisionTimeStamps(sampleIndex, count), 0, destination, destinationIndex, count);
        }

        /// <summary>
        /// The precise time stamps follow Timing when Timing was set last.
        /// </summary>
        private PrecisionDateTime[] PrecisionTimeStamps(int sampleIndex, int count)
        {
            if (IsPrecisionTimingInitialized)
            {
                return precisionTiming.GetTimeStamps(sampleIndex, count);
            }

            return Array.ConvertAll(timing.GetTimeStamps(sampleIndex, count), time => new PrecisionDateTime(time.Ticks / TimeSpan.TicksPerSecond,
                (ulong)(time.Ticks % TimeSpan.TicksPerSecond * (PrecisionTimeSpan.FractionsPerSecond / TimeSpan.TicksPerSecond)), time.Kind));
        }
    }

    /// <summary>
    /// States a digital signal takes at a sample, stored as one byte each.
    /// </summary>
    public enum DigitalState : byte
    {
        ForceDown = 0,
        ForceUp = 1,
        ForceOff = 2,
        CompareLow = 3,
        CompareHigh = 4,
        CompareOff = 5,
        Valid = 6,
        Invalid = 7,
    }

    /// <summary>
    /// Gives access to the data of a digital waveform.
    /// </summary>
    public interface IDigitalWaveformService
    {
        /// <summary>
        /// Replaces the waveform's data by data[sample, signal]: one signal per column.
        /// </summary>
        void LoadData(DigitalState[,] data);
    }

    /// <summary>
    /// One line of a digital waveform: its name and its state at each sample.
    /// </summary>
    public class DigitalSignal
    {
        internal DigitalSignal(DigitalState[] states)
        {
            Name = String.Empty;
            States = new ReadOnlyCollection<DigitalState>(states);
        }

        public string Name { get; set; }

        public ReadOnlyCollection<DigitalState> States { get; private set; }
    }

    /// <summary>
    /// Digital signals sampled together, with a channel name and timing. Its data is loaded
    /// through the IDigitalWaveformService it provides.
    /// </summary>
    public class DigitalWaveform : IServiceProvider, IDigitalWaveformService
    {
        private PrecisionWaveformTiming precisionTiming = PrecisionWaveformTiming.Empty;

        public DigitalWaveform(int sampleCount, int signalCount)
        {
            ChannelName = String.Empty;
            Timing = WaveformTiming.Empty;
            ((IDigitalWaveformService)this).LoadData(new DigitalState[sampleCount, signalCount]);
        }

        public string ChannelName { get; set; }

        public ReadOnlyCollection<DigitalSignal> Signals { get; private set; }

        public bool IsPrecisionTimingInitialized { get; private set; }

        public WaveformTiming Timing { get; private set; }

        public PrecisionWaveformTiming PrecisionTiming
        {
            get { return precisionTiming; }
            set { precisionTiming = value; IsPrecisionTimingInitialized = true; }
        }

        object IServiceProvider.GetService(Type serviceType)
        {
            return serviceType == typeof(IDigitalWaveformService) ? this : null;
        }

        void IDigitalWaveformService.LoadData(DigitalState[,] data)
        {
            DigitalSignal[] signals = new DigitalSignal[data.GetLength(1)];
            for (int signal = 0; signal < signals.Length; signal++)
            {
                DigitalState[] states = new DigitalState[data.GetLength(0)];
                for (int sample = 0; sample < states.Length; sample++)
                {
                    states[sample] = data[sample, signal];
                }

                signals[signal] = new DigitalSignal(states);
            }

            Signals = new ReadOnlyCollection<DigitalSignal>(signals);
        }
    }
}
