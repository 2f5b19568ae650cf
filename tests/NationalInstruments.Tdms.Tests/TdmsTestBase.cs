using System;
using System.IO;
using NationalInstruments;
using NationalInstruments.Tdms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

// Gives each test its own temporary folder, deleted afterwards, and builds files, groups and
// channels the way a program does, with the objects of Unlicensed.
public abstract class TdmsTestBase : IDisposable
{
    private static readonly long StartSeconds = new DateTime(2024, 5, 6, 7, 8, 9).Ticks / TimeSpan.TicksPerSecond;
    private readonly string folder = Directory.CreateTempSubdirectory("tdms-tests-").FullName;

    public void Dispose()
    {
        Directory.Delete(folder, true);
    }

    protected string PathOf(string name)
    {
        return Path.Combine(folder, name);
    }

    protected TdmsFile NewFile(TdmsFileFormat format = TdmsFileFormat.Version20)
    {
        return Unlicensed.File(PathOf("test.tdms"), new TdmsFileOptions(format));
    }

    protected TdmsFile OpenFile(string name, TdmsFileAccess access)
    {
        return Unlicensed.File(PathOf(name), new TdmsFileOptions(TdmsFileFormat.Version20, access));
    }

    protected static TdmsChannelGroup AddGroup(TdmsFile file, string name)
    {
        TdmsChannelGroup group = Unlicensed.Group(name);
        file.AddChannelGroup(group);
        return group;
    }

    protected static TdmsChannel AddChannel(TdmsChannelGroup group, string name, TdmsDataType dataType)
    {
        TdmsChannel channel = Unlicensed.Channel(name, dataType);
        group.AddChannel(channel);
        return channel;
    }

    // A local time some seconds after 2024-05-06 07:08:09, with a fraction in units of 2^-64 s.
    protected static PrecisionDateTime Time(long seconds, ulong fraction = 0)
    {
        return new PrecisionDateTime(StartSeconds + seconds, fraction, DateTimeKind.Local);
    }

    protected static DateTime ToDateTime(PrecisionDateTime time)
    {
        return new DateTime(time.WholeSeconds * TimeSpan.TicksPerSecond, DateTimeKind.Local);
    }

    protected static AnalogWaveform<TData> Waveform<TData>(TData[] samples, params PrecisionDateTime[] timeStamps)
    {
        AnalogWaveform<TData> waveform = AnalogWaveform<TData>.FromArray1D(samples);
        waveform.PrecisionTiming = timeStamps.Length == 0
            ? PrecisionWaveformTiming.CreateWithRegularInterval(PrecisionTimeSpan.FromSeconds(0.5), Time(0), PrecisionTimeSpan.FromSeconds(0.25))
            : PrecisionWaveformTiming.CreateWithIrregularInterval(timeStamps);
        return waveform;
    }

    protected static DigitalWaveform Digital(DigitalState[,] states)
    {
        DigitalWaveform waveform = new DigitalWaveform(0, 0);
        ((IDigitalWaveformService)((IServiceProvider)waveform).GetService(typeof(IDigitalWaveformService))).LoadData(states);
        return waveform;
    }
}
