/*
 * Exercises the library end to end, one job per test: creating, closing and reopening files in
 * each format and byte order; properties of every type on file, group and channel; listing and
 * finding groups and channels; appending and reading data of every data type; analog waveforms in
 * each group layout; digital waveforms, plain and compressed; explicit and automatic saving; and
 * defragmenting, converting and deleting files. Most tests write through one TdmsFile and then
 * check either the same object or a second reader opened on the same path, so values must reach
 * the file and not only the managed objects. PropertyValues feeds the property test with a first
 * and a second value for each type.
 */
using System;
using System.Buffers.Binary;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using NationalInstruments;
using NationalInstruments.Tdms;
using Xunit;

// One test for each job a program does with the library.
public class JobTests : TdmsTestBase
{
    /// <summary>
    /// Each row holds a property data type, the value a property is created with, and the value it
    /// is later set to; the property is named "p" plus the enum name. The DateTime row's second
    /// value is 86400 seconds plus a fraction that the assertion at the end of the property test
    /// shows to be half a second.
    /// </summary>
    private static readonly object[][] PropertyValues =
    {
        new object[] { TdmsPropertyDataType.Int8, (sbyte)-5, sbyte.MaxValue },
        new object[] { TdmsPropertyDataType.UInt8, (byte)200, byte.MaxValue },
        new object[] { TdmsPropertyDataType.Int16, (short)-300, short.MinValue },
        new object[] { TdmsPropertyDataType.UInt16, (ushort)60000, (ushort)1 },
        new object[] { TdmsPropertyDataType.Int32, -70000, int.MaxValue },
        new object[] { TdmsPropertyDataType.UInt32, 4000000000u, 1u },
        new object[] { TdmsPropertyDataType.Int64, -1L << 40, long.MinValue },
        new object[] { TdmsPropertyDataType.UInt64, ulong.MaxValue, 2ul },
        new object[] { TdmsPropertyDataType.Float, 1.5f, -0.25f },
        new object[] { TdmsPropertyDataType.Double, Math.PI, -1e300 },
        new object[] { TdmsPropertyDataType.String, "text", "other text" },
        new object[] { TdmsPropertyDataType.Boolean, true, false },
        new object[] { TdmsPropertyDataType.DateTime, Time(0), Time(86400, 1UL << 63) },
    };

    [Fact]
    public void LicensedConstructorRefuses()
    {
        // The constructor must refuse before touching the disk, so afterwards no file exists at
        // the path; the other tests build files through Unlicensed.File instead.
        string path = PathOf("licensed.tdms");
        Assert.Throws<LicenseException>(() => new TdmsFile(path, new TdmsFileOptions()));
        Assert.False(File.Exists(path));
    }

    /// <summary>
    /// Version10 runs only with native byte order; Version20 runs with both explicit orders.
    /// </summary>
    [Theory]
    [InlineData(TdmsFileFormat.Version10, TdmsByteOrder.Native)]
    [InlineData(TdmsFileFormat.Version20, TdmsByteOrder.BigEndian)]
    [InlineData(TdmsFileFormat.Version20, TdmsByteOrder.LittleEndian)]
    public void CreatesClosesAndOpensFileAgain(TdmsFileFormat format, TdmsByteOrder byteOrder)
    {
        string path = PathOf("run1.tdms");
        using (TdmsFile file = Unlicensed.File(path, new TdmsFileOptions(format, TdmsFileAccess.ReadWrite, false, byteOrder)))
        {
            AddChannel(AddGroup(file, "g"), "c", TdmsDataType.Int32).AppendData(new[] { 1, -2, 70000 });
            // Close followed by Open on the same object must bring back ReadWrite access and the
            // format, and the reopened channel must accept a fourth value after the first three.
            file.Close();
            file.Open(TdmsFileAccess.ReadWrite);
            Assert.Equal(TdmsFileAccess.ReadWrite, file.Access);
            Assert.Equal(format, file.FileFormat);
            file.GetChannelGroup("g").GetChannel("c").AppendData(3);
        }
        // Reads the raw bytes to check the lead-in of the first segment against the requested
        // options.
        byte[] leadIn = System.IO.File.ReadAllBytes(path);
        Assert.Equal("TDSm", System.Text.Encoding.ASCII.GetString(leadIn, 0, 4));
        // Bit 0x40 of byte 4 must be set exactly when big-endian order was asked for; the later
        // fields are read in that same order.
        bool big = (leadIn[4] & 0x40) != 0;
        Assert.Equal(byteOrder == TdmsByteOrder.BigEndian, big);
        // The version field at offset 8 must be 4712 for Version10 and 4713 for Version20.
        Assert.Equal(format == TdmsFileFormat.Version10 ? 4712 : 4713, big ? BinaryPrimitives.ReadInt32BigEndian(leadIn.AsSpan(8)) : BinaryPrimitives.ReadInt32LittleEndian(leadIn.AsSpan(8)));
        // The 8-byte value at offset 12 is where the next segment starts, counted from the end of
        // the 28-byte lead-in.
        long next = big ? BinaryPrimitives.ReadInt64BigEndian(leadIn.AsSpan(12)) : BinaryPrimitives.ReadInt64LittleEndian(leadIn.AsSpan(12));
        // A second segment tag must sit at 28 plus that offset, so the append after reopening went
        // into a new segment.
        Assert.Equal("TDSm", System.Text.Encoding.ASCII.GetString(leadIn, 28 + (int)next, 4));
        using (TdmsFile file = Unlicensed.File(path, new TdmsFileOptions(format, TdmsFileAccess.Read)))
        {
            Assert.Equal(TdmsFileAccess.Read, file.Access);
            // The title comes from the file name without its extension.
            Assert.Equal("run1", file.Title);
            // All four values, written in two sessions, come back in order.
            Assert.Equal(new[] { 1, -2, 70000, 3 }, file.GetChannelGroup("g").GetChannel("c").GetData<int>());
        }
    }

    [Fact]
    public void PropertiesOfEveryTypeOnFileGroupAndChannel()
    {
        using TdmsFile file = NewFile();
        TdmsChannelGroup group = AddGroup(file, "g");
        TdmsChannel channel = AddChannel(group, "c", TdmsDataType.Double);
        // Tuples let one loop run identically for file, group and channel; Owner supplies
        // GetProperties for the bulk checks.
        var owners = new (ITdmsContainerObject Owner, Action<TdmsProperty> Add, Func<string, TdmsProperty> Get)[]
        {
            (file, file.AddProperty, file.GetProperty),
            (group, group.AddProperty, group.GetProperty),
            (channel, channel.AddProperty, channel.GetProperty),
        };
        // The names follow PropertyValues order, and the bulk getters must return their results in
        // the order of the names passed.
        string[] names = PropertyValues.Select(row => "p" + row[0]).ToArray();
        foreach (var owner in owners)
        {
            foreach (object[] row in PropertyValues)
                owner.Add(Unlicensed.Property("p" + row[0], (TdmsPropertyDataType)row[0], row[1]));
            foreach (object[] row in PropertyValues)
            {
                TdmsProperty property = owner.Get("p" + row[0]);
                Assert.Equal(row[1], property.GetValue());
                // The dynamic cast makes the runtime pick the SetValue overload for the boxed
                // value's real type, such as sbyte, rather than object.
                property.SetValue((dynamic)row[2]);
                Assert.Equal(row[2], owner.Get("p" + row[0]).GetValue());
            }
            TdmsPropertyCollection properties = owner.Owner.GetProperties();
            // Every added name must be in the collection, which may also hold other properties.
            Assert.Superset(names.ToHashSet(), properties.GetNames().ToHashSet());
            // After the loop every property holds its row[2] value; GetDataTypes reports CLR types
            // and GetTdmsDataTypes the enum.
            Assert.Equal(PropertyValues.Select(row => row[2]), properties.GetValues(names));
            Assert.Equal(PropertyValues.Select(row => row[2].GetType()), properties.GetDataTypes(names));
            Assert.Equal(PropertyValues.Select(row => (TdmsPropertyDataType)row[0]), properties.GetTdmsDataTypes(names));
        }
        // Time(86400, 1UL << 63) must read back as a DateTime half a second after Time(86400).
        Assert.Equal(ToDateTime(Time(86400)).AddSeconds(0.5), channel.GetProperty("pDateTime").GetValue<DateTime>());
    }

    [Fact]
    public void AddsListsAndFindsChannelGroups()
    {
        using TdmsFile file = NewFile();
        // The second group is built with a description and added separately, to test
        // AddChannelGroup next to the AddGroup helper.
        TdmsChannelGroup first = AddGroup(file, "first"), second = Unlicensed.Group("second", "the second");
        file.AddChannelGroup(second);
        TdmsChannelGroupCollection groups = file.GetChannelGroups();
        // Groups are listed in the order they were added.
        Assert.Equal(new[] { "first", "second" }, groups.Select(group => group.Name));
        Assert.Equal("the second", groups[1].Description);
        Assert.Equal("the second", groups["second"].Description);
        Assert.Equal("the second", file.GetChannelGroup("second").Description);
        // An unknown name gives null, while a collection indexer given a name that isn't there
        // throws.
        Assert.Null(file.GetChannelGroup("third"));
        Assert.True(groups.Contains(second));
        Assert.Equal(1, groups.IndexOf(second));
        Assert.Equal(0, file.GetChannelGroups().IndexOf(file.GetChannelGroup("first")));
        // Enumerating the collection and copying it into a list must give the same objects in the
        // same order.
        Assert.Equal(groups.Cast<ITdmsContainerObject>(), new List<ITdmsContainerObject>(groups));
    }

    [Fact]
    public void AddsListsAndFindsChannelsOfEveryDataType()
    {
        // Enum.GetValues returns every defined member in value order, so each data type gets
        // exactly one channel.
        TdmsDataType[] types = Enum.GetValues<TdmsDataType>();
        using (TdmsFile file = NewFile())
        {
            TdmsChannelGroup group = AddGroup(file, "g");
            foreach (TdmsDataType type in types)
                group.AddChannel(Unlicensed.Channel(type.ToString(), type, "about " + type, "unit " + type));
        }
        // Reopening read-only makes names, types, descriptions and units come from the file rather
        // than from the objects just created.
        using (TdmsFile file = OpenFile("test.tdms", TdmsFileAccess.Read))
        {
            TdmsChannelGroup group = file.GetChannelGroup("g");
            TdmsChannelCollection channels = group.GetChannels();
            Assert.Equal(types.Select(type => type.ToString()), channels.Select(channel => channel.Name));
            Assert.Equal(channels.Cast<ITdmsContainerObject>(), new List<ITdmsContainerObject>(channels));
            foreach (TdmsDataType type in types)
            {
                TdmsChannel channel = group.GetChannel(type.ToString());
                Assert.Equal(type, channel.TdmsDataType);
                Assert.Equal("about " + type, channel.Description);
                Assert.Equal("unit " + type, channel.UnitString);
                // Channel positions match enum order because the channels were added in that
                // order.
                Assert.Equal(Array.IndexOf(types, type), channels.IndexOf(channel));
                Assert.Equal(type, channels[type.ToString()].TdmsDataType);
            }
        }
    }

    [Fact]
    public void AppendsAndReadsValuesOfEveryDataType()
    {
        using TdmsFile file = NewFile();
        TdmsChannelGroup group = AddGroup(file, "g");
        RoundTrip(group, TdmsDataType.Int8, new sbyte[] { sbyte.MinValue, 1, 2, sbyte.MaxValue });
        RoundTrip(group, TdmsDataType.UInt8, new byte[] { 0, 1, 2, byte.MaxValue });
        RoundTrip(group, TdmsDataType.Int16, new short[] { short.MinValue, 1, 2, short.MaxValue });
        RoundTrip(group, TdmsDataType.UInt16, new ushort[] { 0, 1, 2, ushort.MaxValue });
        RoundTrip(group, TdmsDataType.Int32, new[] { int.MinValue, 1, 2, int.MaxValue });
        RoundTrip(group, TdmsDataType.UInt32, new[] { 0u, 1u, 2u, uint.MaxValue });
        RoundTrip(group, TdmsDataType.Int64, new[] { long.MinValue, 1L, 2L, long.MaxValue });
        RoundTrip(group, TdmsDataType.UInt64, new[] { 0ul, 1ul, 2ul, ulong.MaxValue });
        RoundTrip(group, TdmsDataType.Float, new[] { -1.5f, 0f, 2.25f, float.MaxValue });
        RoundTrip(group, TdmsDataType.Double, new[] { -1.5, 0, Math.PI, double.MaxValue });
        // The empty string and the non-ASCII string check length handling and text encoding.
        RoundTrip(group, TdmsDataType.String, new[] { "", "a", "äö", "long text" });
        RoundTrip(group, TdmsDataType.Boolean, new[] { true, false, false, true });
        // A DateTime channel takes PrecisionDateTime values; the returned channel is then fed
        // plain DateTime values.
        TdmsChannel times = RoundTrip(group, TdmsDataType.DateTime, new[] { Time(0), Time(1, 1UL << 63), Time(-86400), Time(3600) });
        DateTime start = new DateTime(2024, 5, 6, 7, 8, 9, 123, DateTimeKind.Local);
        times.AppendData(start);
        times.AppendData(new[] { start.AddDays(1) });
        // The two DateTime values land after the four precision values, at index 4, and come back
        // equal.
        Assert.Equal(new[] { start, start.AddDays(1) }, times.GetData<DateTime>(4, 2));
    }

    /// <summary>
    /// Appends the first value on its own and the rest as an array, so both overloads write to one
    /// channel, then checks typed and untyped reads, full and ranged. With values {a, b, c, d},
    /// GetData&lt;T&gt;(1, 2) gives {b, c} and GetData(2L, 2) gives {c, d} as objects.
    /// </summary>
    private static TdmsChannel RoundTrip<T>(TdmsChannelGroup group, TdmsDataType dataType, T[] values)
    {
        TdmsChannel channel = AddChannel(group, dataType.ToString(), dataType);
        channel.AppendData(values[0]);
        channel.AppendData(values[1..]);
        Assert.Equal(values, channel.GetData<T>());
        Assert.Equal(values[1..3], channel.GetData<T>(1, 2));
        Assert.Equal(values.Cast<object>(), channel.GetData());
        // The long index selects the untyped overload, which returns boxed values.
        Assert.Equal(values[2..].Cast<object>(), channel.GetData(2L, 2));
        return channel;
    }

    [Fact]
    public void AppendsToSeveralChannelsInterleavedAndNot()
    {
        using (TdmsFile file = NewFile())
        {
            TdmsChannelGroup group = AddGroup(file, "g");
            TdmsChannel[] channels = { AddChannel(group, "a", TdmsDataType.Int16), AddChannel(group, "b", TdmsDataType.Int16) };
            // NonInterleaved takes the first half for a and the second half for b: a gets 1, 2, 3
            // and b gets 10, 20, 30.
            group.AppendData(channels, new short[] { 1, 2, 3, 10, 20, 30 }, TdmsDataLayout.NonInterleaved);
            // Interleaved alternates channels value by value: 4 and 5 go to a, 40 and 50 to b.
            group.AppendData(channels, new short[] { 4, 40, 5, 50 }, TdmsDataLayout.Interleaved);
        }
        // Reopening shows both layouts in one file, each channel holding its values in append
        // order.
        using (TdmsFile file = OpenFile("test.tdms", TdmsFileAccess.Read))
        {
            TdmsChannelGroup group = file.GetChannelGroup("g");
            Assert.Equal(new short[] { 1, 2, 3, 4, 5 }, group.GetChannel("a").GetData<short>());
            Assert.Equal(new short[] { 10, 20, 30, 40, 50 }, group.GetChannel("b").GetData<short>());
        }
    }

    [Fact]
    public void AnalogWaveformsWithoutTimeChannel()
    {
        using TdmsFile file = NewFile();
        TdmsChannelGroup group = AddGroup(file, "g");
        // The same integer waveform goes once as raw Int32 data and once, with WriteScaledData,
        // into a Double channel.
        TdmsChannel raw = AddChannel(group, "raw", TdmsDataType.Int32), scaled = AddChannel(group, "scaled", TdmsDataType.Double);
        AnalogWaveform<int> waveform = Waveform(new[] { 1, 2, 3 });
        waveform.ChannelName = "volts";
        group.AppendAnalogWaveform(raw, waveform);
        group.AppendAnalogWaveform(scaled, waveform, new TdmsAnalogWaveformWriteOptions { WriteScaledData = true });
        AnalogWaveform<int> back = group.GetAnalogWaveform<int>(raw, true);
        // The raw samples, the ChannelName attribute and the time stamps all survive the trip
        // through the channel.
        Assert.Equal(waveform.GetRawData(), back.GetRawData());
        Assert.Equal("volts", back.ChannelName);
        Assert.Equal(waveform.GetPrecisionTimeStamps(), back.GetPrecisionTimeStamps());
        Assert.Equal(new[] { 1.0, 2.0, 3.0 }, group.GetAnalogWaveform<double>(scaled).GetRawData());
        TdmsChannel more = AddChannel(group, "more", TdmsDataType.Int32);
        // Channels and waveforms pair by position: raw gets 4 after 1, 2, 3, and the new channel
        // more gets 5.
        group.AppendAnalogWaveforms(new[] { raw, more }, new[] { Waveform(new[] { 4 }), Waveform(new[] { 5 }) });
        Assert.Equal(new[] { 1, 2, 3, 4 }, raw.GetData<int>());
        Assert.Equal(new[] { 5 }, group.GetAnalogWaveform<int>(more).GetRawData());
    }

    [Fact]
    public void AnalogWaveformsWithPairedTimeAndSampleChannels()
    {
        using TdmsFile file = NewFile();
        TdmsChannelGroup group = AddGroup(file, "g");
        // In this layout each sample channel takes its time stamps from the channel just before
        // it: t1 serves y1 and t2 serves y2.
        group.WaveformLayout = TdmsWaveformLayout.PairedTimeAndSampleChannels;
        TdmsChannel t1 = AddChannel(group, "t1", TdmsDataType.DateTime), y1 = AddChannel(group, "y1", TdmsDataType.Double);
        TdmsChannel t2 = AddChannel(group, "t2", TdmsDataType.DateTime), y2 = AddChannel(group, "y2", TdmsDataType.Double);
        AnalogWaveform<double> legacy = AnalogWaveform<double>.FromArray1D(new[] { 1.0, 2.0 });
        legacy.Timing = WaveformTiming.CreateWithIrregularInterval(new[] { ToDateTime(Time(0)), ToDateTime(Time(7)) });
        // An irregular DateTime timing is written with x name "Time" and absolute timing; the name
        // ends up on t1, as checked below.
        group.AppendAnalogWaveform(y1, legacy, new TdmsAnalogWaveformWriteOptions(TdmsSaveFile.SaveFile, false, "Time", TdmsWaveformTimingType.Absolute));
        group.AppendAnalogWaveforms(new[] { y1, y2 }, new[] { Waveform(new[] { 3.0 }, Time(8)), Waveform(new[] { 4.0 }, Time(9, 1UL << 62)) });
        // back[0] is y1's waveform and back[1] is y2's, each with the stamps of its own time
        // channel.
        AnalogWaveform<double>[] back = group.GetAnalogWaveforms<double>(true);
        Assert.Equal(new[] { 1.0, 2.0, 3.0 }, back[0].GetRawData());
        // y1's stamps come from both writes: 0 and 7 from the irregular timing, 8 from the start
        // of the next waveform.
        Assert.Equal(new[] { Time(0), Time(7), Time(8) }, back[0].GetPrecisionTimeStamps());
        Assert.Equal(new[] { Time(9, 1UL << 62) }, back[1].GetPrecisionTimeStamps());
        // GetTimeStamps gives the same stamps as DateTime values.
        Assert.Equal(new[] { ToDateTime(Time(0)), ToDateTime(Time(7)), ToDateTime(Time(8)) }, group.GetAnalogWaveform<double>(y1).GetTimeStamps());
        Assert.Equal("Time", t1.GetProperty("wf_xname").GetValue());

        // Double time channels store stamps as seconds from Time(0).WholeSeconds: a half-second
        // fraction is stored as start + 0.5, and Time(1) with a quarter second as start + 1.25.
        TdmsChannelGroup seconds = AddGroup(file, "seconds");
        seconds.WaveformLayout = TdmsWaveformLayout.PairedTimeAndSampleChannels;
        TdmsChannel s1 = AddChannel(seconds, "s1", TdmsDataType.Double), v1 = AddChannel(seconds, "v1", TdmsDataType.Double);
        TdmsChannel s2 = AddChannel(seconds, "s2", TdmsDataType.Double), v2 = AddChannel(seconds, "v2", TdmsDataType.Double);
        seconds.AppendAnalogWaveform(v1, Waveform(new[] { 1.0 }, Time(0, 1UL << 63)));
        seconds.AppendAnalogWaveforms(new[] { v1, v2 }, new[] { Waveform(new[] { 2.0 }, Time(1, 1UL << 62)), Waveform(new[] { 3.0 }, Time(2, 1UL << 63)) });
        double start = Time(0).WholeSeconds;
        Assert.Equal(new[] { start + 0.5, start + 1.25 }, s1.GetData<double>());
        Assert.Equal(new[] { start + 2.5 }, s2.GetData<double>());
    }

    [Fact]
    public void AnalogWaveformsWithSingleTimeChannel()
    {
        using TdmsFile file = NewFile();
        TdmsChannelGroup group = AddGroup(file, "g");
        // The channel named time is shared by all other channels, and GetAnalogWaveforms returns
        // only a and b, so back[1] is b.
        group.WaveformLayout = TdmsWaveformLayout.SingleTimeChannel;
        PrecisionDateTime[] stamps = { Time(0), Time(1), Time(5) };
        AddChannel(group, "time", TdmsDataType.DateTime).AppendData(stamps);
        AddChannel(group, "a", TdmsDataType.Float).AppendData(new[] { 1f, 2f, 3f });
        AddChannel(group, "b", TdmsDataType.Float).AppendData(new[] { 4f, 5f, 6f });
        AnalogWaveform<float>[] back = group.GetAnalogWaveforms<float>(true);
        Assert.Equal(new[] { 4f, 5f, 6f }, back[1].GetRawData());
        Assert.All(back, waveform => Assert.Equal(stamps, waveform.GetPrecisionTimeStamps()));
    }

    [Fact]
    public void DigitalWaveformsPlainAndCompressed()
    {
        using TdmsFile file = NewFile();
        TdmsChannelGroup plain = AddGroup(file, "plain");
        TdmsChannel line0 = AddChannel(plain, "line0", TdmsDataType.UInt8);
        AddChannel(plain, "line1", TdmsDataType.UInt8);
        AddChannel(plain, "line2", TdmsDataType.UInt8);
        // Three UInt8 channels line0 to line2 take the waveform's signals, starting at the channel
        // passed in, and the signals read back carry those channel names.
        DigitalWaveform waveform = Digital(new[,]
        {
            { DigitalState.ForceUp, DigitalState.ForceDown, DigitalState.Valid },
            { DigitalState.ForceDown, DigitalState.ForceDown, DigitalState.Invalid },
        });
        // A regular 0.125 s interval from Time(0) must come back as both sample interval and start
        // time.
        waveform.PrecisionTiming = PrecisionWaveformTiming.CreateWithRegularInterval(PrecisionTimeSpan.FromSeconds(0.125), Time(0), PrecisionTimeSpan.FromSeconds(0));
        plain.AppendDigitalWaveform(line0, waveform);
        DigitalWaveform back = plain.GetDigitalWaveform(line0);
        Assert.Equal(waveform.Signals.Select(signal => signal.States.ToArray()), back.Signals.Select(signal => signal.States.ToArray()));
        Assert.Equal(new[] { "line0", "line1", "line2" }, back.Signals.Select(signal => signal.Name));
        Assert.Equal(0.125, back.PrecisionTiming.SampleInterval.TotalSeconds);
        Assert.Equal(Time(0), back.PrecisionTiming.StartTime);

        TdmsChannelGroup packed = AddGroup(file, "packed");
        TdmsChannel runs = AddChannel(packed, "runs", TdmsDataType.UInt32);
        // NI_DigitalCompression marks runs as a compressed digital waveform, and NI_DigitalLine
        // tags each byte channel with its line number.
        runs.AddProperty(Unlicensed.Property("NI_DigitalCompression", TdmsPropertyDataType.Int32, 1));
        runs.AppendData(new uint[] { 0, 2, 3 });
        for (int line = 0; line < 2; line++)
        {
            TdmsChannel channel = AddChannel(packed, "l" + line, TdmsDataType.UInt8);
            channel.AddProperty(Unlicensed.Property("NI_DigitalLine", TdmsPropertyDataType.Int32, line));
            channel.AppendData(line == 0 ? new byte[] { 1, 0, 1 } : new byte[] { 0, 0, 6 });
        }
        // The compressed group reads as a single waveform, with 1 read as ForceUp, 0 as ForceDown
        // and 6 as Valid.
        DigitalWaveform unpacked = Assert.Single(packed.GetDigitalWaveforms());
        Assert.Equal(new[] { DigitalState.ForceUp, DigitalState.ForceUp, DigitalState.ForceDown, DigitalState.ForceUp }, unpacked.Signals[0].States);
        Assert.Equal(new[] { DigitalState.ForceDown, DigitalState.ForceDown, DigitalState.ForceDown, DigitalState.Valid }, unpacked.Signals[1].States);
    }

    [Fact]
    public void SavesWhenAskedAndOpensAgainAfterCloseAndDispose()
    {
        TdmsFile file = NewFile();
        TdmsChannel channel = AddChannel(AddGroup(file, "g"), "c", TdmsDataType.Double);
        // With AutoSave off, appends stay out of the file until a save; setting Author already
        // counts as a modification.
        file.AutoSave = false;
        file.Author = "me";
        Assert.True(file.IsModified);
        channel.AppendData(new[] { 1.0, 2.0 });
        // SavedCount reads through a second reader, so it sees only what reached the file: nothing
        // before Save, two values after it.
        Assert.Equal(0, SavedCount());
        file.Save();
        Assert.False(file.IsModified);
        Assert.Equal(2, SavedCount());
        // Passing SaveFile saves this one append even though AutoSave is off.
        channel.AppendData(3.0, TdmsSaveFile.SaveFile);
        Assert.Equal(3, SavedCount());
        file.AutoSave = true;
        // With AutoSave back on, a plain append is saved straight away.
        channel.AppendData(4.0);
        Assert.Equal(4, SavedCount());
        file.Close();
        Assert.False(file.IsOpen);
        // A closed file throws ObjectDisposedException on use, but the same object can still be
        // opened again.
        Assert.Throws<ObjectDisposedException>(() => file.GetChannelGroups());
        file.Open();
        Assert.Equal(new[] { 1.0, 2.0, 3.0, 4.0 }, file.GetChannelGroup("g").GetChannel("c").GetData<double>());
        // Dispose also leaves the object reopenable, here read-only.
        file.Dispose();
        Assert.False(file.IsOpen);
        file.Open(TdmsFileAccess.Read);
        Assert.Equal(4, file.GetChannelGroup("g").GetChannel("c").DataCount);
        file.Dispose();
    }

    /// <summary>
    /// Opens test.tdms, the file NewFile created, read-only and counts the values of channel c as
    /// stored on disk.
    /// </summary>
    private long SavedCount()
    {
        using TdmsFile reader = OpenFile("test.tdms", TdmsFileAccess.Read);
        return reader.GetChannelGroup("g").GetChannel("c").DataCount;
    }

    [Fact]
    public void GetsConvertsDefragmentsAndDeletesFiles()
    {
        string path = PathOf("old.tdms");
        using (TdmsFile file = Unlicensed.File(path, new TdmsFileOptions(TdmsFileFormat.Version10)))
        {
            TdmsChannel channel = AddChannel(AddGroup(file, "g"), "c", TdmsDataType.Int32);
            // Each single-value append is written separately, and Defragment must then make the
            // file shorter.
            for (int i = 0; i < 3; i++)
                channel.AppendData(i);
        }
        long length = new FileInfo(path).Length;
        TdmsFile.Defragment(path);
        Assert.True(new FileInfo(path).Length < length);
        Assert.Equal(TdmsFileFormat.Version10, TdmsFile.GetFileFormat(path));
        // Conversion rewrites the file in place, and the data reads back under the new format.
        TdmsFile.ConvertFileFormat(path, TdmsFileFormat.Version20);
        Assert.Equal(TdmsFileFormat.Version20, TdmsFile.GetFileFormat(path));
        using (TdmsFile file = Unlicensed.File(path, new TdmsFileOptions(TdmsFileFormat.Version20, TdmsFileAccess.Read)))
            Assert.Equal(new[] { 0, 1, 2 }, file.GetChannelGroup("g").GetChannel("c").GetData<int>());
        // An empty file at path + "_index" stands beside the data file, and Delete must remove
        // both.
        File.WriteAllText(path + "_index", "");
        TdmsFile.Delete(path);
        Assert.False(File.Exists(path));
        Assert.False(File.Exists(path + "_index"));
    }

    [Fact]
    public void NativeErrorArrivesAsTdmsException()
    {
        File.WriteAllText(PathOf("bad.tdms"), "not a TDMS file");
        // Garbage content and a missing file reach the native library and come back as
        // TdmsException, unlike the missing file in RuleTests, which is refused earlier with
        // InvalidOperationException.
        TdmsException damaged = Assert.Throws<TdmsException>(() => OpenFile("bad.tdms", TdmsFileAccess.Read));
        TdmsException missing = Assert.Throws<TdmsException>(() => TdmsFile.Defragment(PathOf("missing.tdms")));
        Assert.True(damaged.ErrorCode < 0 && missing.ErrorCode < 0);
        // The two failures must carry distinct negative codes and distinct messages, and neither
        // message may be the fallback text.
        Assert.NotEqual(damaged.ErrorCode, missing.ErrorCode);
        Assert.NotEqual(damaged.Message, missing.Message);
        Assert.DoesNotContain("Could not get error message.", new[] { damaged.Message, missing.Message });
    }
}
