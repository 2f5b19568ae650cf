/*
 * Collects calls the library must refuse, grouped by rule: argument checks, type mismatches, index
 * and count ranges, the conditions for interleaved writes, the match between waveforms and a
 * group's layout, read-only access, and renaming. Most tests end with a check that the refused
 * call left no trace, through DataCount or by reopening the file, so a refusal must come before
 * anything is written.
 */
using System;
using System.ComponentModel;
using System.Linq;
using NationalInstruments;
using NationalInstruments.Tdms;
using Xunit;

// The rules the jobs rest on: each case here is a call the library must refuse.
public class RuleTests : TdmsTestBase
{
    [Fact]
    public void ArgumentsAreChecked()
    {
        // GetFileFormat separates a null path, an empty path and a path with no file behind it.
        Assert.Throws<ArgumentNullException>(() => TdmsFile.GetFileFormat(null));
        Assert.Throws<ArgumentException>(() => TdmsFile.GetFileFormat(""));
        Assert.Throws<ArgumentException>(() => TdmsFile.GetFileFormat(PathOf("missing.tdms")));
        // Delete refuses a path without the .tdms extension.
        Assert.Throws<ArgumentException>(() => TdmsFile.Delete(PathOf("data.txt")));
        // Opening a missing file for reading fails before the native library is involved, so the
        // error is InvalidOperationException, not TdmsException.
        Assert.Throws<InvalidOperationException>(() => OpenFile("missing.tdms", TdmsFileAccess.Read));
        using TdmsFile file = NewFile();
        // 3 is not a format the enum offers, so conversion refuses it as an enum argument.
        Assert.Throws<InvalidEnumArgumentException>(() => TdmsFile.ConvertFileFormat(file.Path, (TdmsFileFormat)3));
        TdmsChannelGroup group = AddGroup(file, "g");
        TdmsChannel channel = AddChannel(group, "c", TdmsDataType.Int32);
        TdmsProperty property = Unlicensed.Property("p", TdmsPropertyDataType.Int32, 1);
        channel.AddProperty(property);
        Assert.Throws<ArgumentNullException>(() => file.AddChannelGroup((TdmsChannelGroup)null));
        // Objects already attached cannot be attached again: the group to its file, the channel to
        // its group, or the channel's property to a different owner.
        Assert.Throws<InvalidOperationException>(() => file.AddChannelGroup(group));
        Assert.Throws<InvalidOperationException>(() => group.AddChannel(channel));
        Assert.Throws<InvalidOperationException>(() => group.AddProperty(property));
        Assert.Throws<ArgumentNullException>(() => channel.AppendData((int[])null));
        Assert.Throws<InvalidEnumArgumentException>(() => channel.AppendData(1, (TdmsSaveFile)7));
        Assert.Throws<ArgumentException>(() => group.AppendAnalogWaveforms(new[] { channel }, new AnalogWaveform<int>[0]));
        Assert.Throws<ArgumentException>(() => file.GetProperties().GetValues(new[] { "missing" }));
        Assert.Throws<ArgumentException>(() => group.GetChannels()[""]);
        // None of the refused calls wrote a value to the channel.
        Assert.Equal(0, channel.DataCount);
    }

    [Fact]
    public void TypeMismatchesAreRefusedAndWriteNothing()
    {
        using TdmsFile file = NewFile();
        TdmsChannelGroup group = AddGroup(file, "g");
        TdmsChannel doubles = AddChannel(group, "d", TdmsDataType.Double), ints = AddChannel(group, "i", TdmsDataType.Int32);
        // An int and a float array both differ from the channel's Double type; the library does
        // not widen them.
        Assert.Throws<InvalidOperationException>(() => doubles.AppendData(1));
        Assert.Throws<InvalidOperationException>(() => doubles.AppendData(new[] { 1f }));
        // A group append must match every channel's type, and ints is Int32 while the values are
        // doubles.
        Assert.Throws<InvalidOperationException>(() => group.AppendData(new[] { doubles, ints }, new[] { 1.0, 2.0 }, TdmsDataLayout.NonInterleaved));
        Assert.Throws<InvalidOperationException>(() => group.AppendAnalogWaveform(doubles, Waveform(new[] { 1 })));
        // Scaled data is double and cannot go into an Int32 channel; digital data cannot go into
        // one either.
        Assert.Throws<InvalidOperationException>(() => group.AppendAnalogWaveform(ints, Waveform(new[] { 1 }), new TdmsAnalogWaveformWriteOptions { WriteScaledData = true }));
        Assert.Throws<InvalidOperationException>(() => group.AppendDigitalWaveform(ints, new DigitalWaveform(1, 1)));
        // The refusals happen before writing, so both channels stay empty.
        Assert.Equal(0, doubles.DataCount + ints.DataCount);
        doubles.AppendData(1.0);
        // Reads are refused when T differs from the stored type, even though 1.0 would fit a
        // float.
        Assert.Throws<InvalidOperationException>(() => doubles.GetData<float>());
        Assert.Throws<InvalidOperationException>(() => group.GetAnalogWaveform<int>(doubles));
        doubles.AddProperty(Unlicensed.Property("p", TdmsPropertyDataType.String, "x"));
        // A String property refuses both an int read and an int write, and keeps its "x" value.
        Assert.Throws<InvalidOperationException>(() => doubles.GetProperty("p").GetValue<int>());
        Assert.Throws<InvalidOperationException>(() => doubles.GetProperty("p").SetValue(5));
        Assert.Equal("x", doubles.GetProperty("p").GetValue());
    }

    /// <summary>
    /// The channel holds {1, 2, 3, 4}. Index 3 with count 1 reads the single value 4; index 4 or -1
    /// is outside the data; index 2 with count 3 runs past the end, since 2 + 3 &gt; 4; a negative
    /// count is never valid.
    /// </summary>
    [Theory]
    [InlineData(3, 1, null)]
    [InlineData(4, 1, typeof(IndexOutOfRangeException))]
    [InlineData(-1, 1, typeof(IndexOutOfRangeException))]
    [InlineData(2, 3, typeof(ArgumentOutOfRangeException))]
    [InlineData(0, -1, typeof(ArgumentOutOfRangeException))]
    public void DataIndexAndCountStayInRange(int index, int count, Type error)
    {
        using TdmsFile file = NewFile();
        TdmsChannel channel = AddChannel(AddGroup(file, "g"), "c", TdmsDataType.Int16);
        channel.AppendData(new short[] { 1, 2, 3, 4 });
        // The typed reader and the long-index untyped reader must follow the same range rules.
        foreach (Func<Array> read in new Func<Array>[] { () => channel.GetData<short>(index, count), () => channel.GetData((long)index, count) })
        {
            if (error == null)
                Assert.Equal(4, Convert.ToInt32(Assert.Single(read())));
            else
                Assert.Throws(error, read);
        }
    }

    [Fact]
    public void CollectionIndexesStayInRange()
    {
        using TdmsFile file = NewFile();
        TdmsChannelGroup group = AddGroup(file, "g");
        AddChannel(group, "c", TdmsDataType.Int8);
        TdmsChannelGroupCollection groups = file.GetChannelGroups();
        TdmsChannelCollection channels = group.GetChannels();
        TdmsPropertyCollection properties = group.GetProperties();
        // One group and one channel exist, so only index 0 is valid; for properties, Count is one
        // past the end.
        Assert.Throws<ArgumentOutOfRangeException>(() => groups[-1]);
        Assert.Throws<ArgumentOutOfRangeException>(() => groups[1]);
        Assert.Throws<ArgumentOutOfRangeException>(() => channels[1]);
        Assert.Throws<ArgumentOutOfRangeException>(() => properties[properties.Count]);
        // An offset of 1 in an array whose length equals the item count leaves room for one item
        // too few.
        Assert.Throws<ArgumentException>(() => groups.CopyTo(new TdmsChannelGroup[1], 1));
        Assert.Throws<ArgumentException>(() => properties.CopyTo(new TdmsProperty[properties.Count], 1));
    }

    [Fact]
    public void InterleavedWritesNeedFormat20NumbersAndASave()
    {
        using (TdmsFile old = Unlicensed.File(PathOf("old.tdms"), new TdmsFileOptions(TdmsFileFormat.Version10)))
        {
            TdmsChannelGroup oldGroup = AddGroup(old, "g");
            TdmsChannel[] oldChannels = { AddChannel(oldGroup, "a", TdmsDataType.Int32), AddChannel(oldGroup, "b", TdmsDataType.Int32) };
            // Version10 files refuse interleaved writes.
            Assert.Throws<NotSupportedException>(() => oldGroup.AppendData(oldChannels, new[] { 1, 2 }, TdmsDataLayout.Interleaved));
        }
        using TdmsFile file = NewFile();
        TdmsChannelGroup group = AddGroup(file, "g"), other = AddGroup(file, "other");
        TdmsChannel[] ints = { AddChannel(group, "a", TdmsDataType.Int32), AddChannel(group, "b", TdmsDataType.Int32) };
        TdmsChannel[] texts = { AddChannel(group, "s", TdmsDataType.String), AddChannel(group, "t", TdmsDataType.String) };
        // Strings have no fixed size, so they cannot be interleaved.
        Assert.Throws<NotSupportedException>(() => group.AppendData(texts, new[] { "x", "y" }, TdmsDataLayout.Interleaved));
        // An interleaved write must be saved: DoNotSaveFile is refused, and so is the default
        // option once AutoSave is off.
        Assert.Throws<InvalidOperationException>(() => group.AppendData(ints, new[] { 1, 2 }, TdmsDataLayout.Interleaved, TdmsSaveFile.DoNotSaveFile));
        file.AutoSave = false;
        Assert.Throws<InvalidOperationException>(() => group.AppendData(ints, new[] { 1, 2 }, TdmsDataLayout.Interleaved));
        // The channels must belong to the group whose AppendData is called.
        Assert.Throws<ArgumentException>(() => other.AppendData(ints, new[] { 1, 2 }, TdmsDataLayout.NonInterleaved));
        // Three values cannot be split evenly over two channels, so the native write fails.
        Assert.Throws<TdmsException>(() => group.AppendData(ints, new[] { 1, 2, 3 }, TdmsDataLayout.Interleaved, TdmsSaveFile.SaveFile));
        // With an explicit save, two values give each channel one.
        group.AppendData(ints, new[] { 1, 2 }, TdmsDataLayout.Interleaved, TdmsSaveFile.SaveFile);
        Assert.Equal(new[] { 1 }, ints[0].GetData<int>());
        Assert.Equal(new[] { 2 }, ints[1].GetData<int>());
    }

    [Fact]
    public void WaveformsMustMatchTheGroupLayout()
    {
        using TdmsFile file = NewFile();
        AnalogWaveform<double> regular = Waveform(new[] { 1.0 }), irregular = Waveform(new[] { 1.0 }, Time(0));
        TdmsChannelGroup none = AddGroup(file, "none");
        // Without a layout, a waveform with irregular timing has no time channel to go to.
        Assert.Throws<InvalidOperationException>(() => none.AppendAnalogWaveform(AddChannel(none, "a", TdmsDataType.Double), irregular));
        TdmsChannel bits = AddChannel(none, "bits", TdmsDataType.UInt8);
        Assert.Throws<InvalidOperationException>(() => none.AppendDigitalWaveform(bits, new DigitalWaveform(1, 2)));

        TdmsChannelGroup single = AddGroup(file, "single");
        single.WaveformLayout = TdmsWaveformLayout.SingleTimeChannel;
        // A SingleTimeChannel group refuses a waveform with regular timing.
        Assert.Throws<InvalidOperationException>(() => single.AppendAnalogWaveform(AddChannel(single, "a", TdmsDataType.Double), regular));

        TdmsChannelGroup lone = AddGroup(file, "lone");
        lone.WaveformLayout = TdmsWaveformLayout.PairedTimeAndSampleChannels;
        // In the paired layout, a as the group's first channel has no time channel before it.
        Assert.Throws<InvalidOperationException>(() => lone.AppendAnalogWaveform(AddChannel(lone, "a", TdmsDataType.Double), irregular));

        TdmsChannelGroup paired = AddGroup(file, "paired");
        paired.WaveformLayout = TdmsWaveformLayout.PairedTimeAndSampleChannels;
        TdmsChannel time = AddChannel(paired, "t", TdmsDataType.DateTime), z = AddChannel(paired, "z", TdmsDataType.Double);
        TdmsChannel counts = AddChannel(paired, "i", TdmsDataType.Int32), y = AddChannel(paired, "y", TdmsDataType.Double);
        bits = AddChannel(paired, "bits", TdmsDataType.UInt8);
        // z follows the DateTime channel t but has regular timing, while y follows the Int32
        // channel i, which cannot hold time stamps.
        Assert.Throws<InvalidOperationException>(() => paired.AppendAnalogWaveform(z, regular));
        Assert.Throws<InvalidOperationException>(() => paired.AppendAnalogWaveform(y, irregular));
        // The refusal for y wrote nothing.
        Assert.Equal(0, y.DataCount);
        // Digital waveforms are refused in a paired group, for writing and for reading.
        Assert.Throws<InvalidOperationException>(() => paired.AppendDigitalWaveform(bits, Digital(new DigitalState[1, 1])));
        Assert.Throws<InvalidOperationException>(() => paired.GetDigitalWaveform(bits));
        Assert.Throws<InvalidOperationException>(() => paired.GetAnalogWaveforms<double>());
        // An Int32 channel cannot be read as an analog waveform in this group.
        Assert.Throws<ArgumentException>(() => paired.GetAnalogWaveform<int>(counts));
        time.AppendData(new[] { Time(0), Time(1) });
        z.AppendData(1.0);
        // t holds two stamps but z only one value, so the pair cannot be read as a waveform.
        Assert.Throws<InvalidOperationException>(() => paired.GetAnalogWaveform<double>(z));
    }

    [Fact]
    public void ReadOnlyFileRefusesWrites()
    {
        using (TdmsFile file = NewFile())
            AddChannel(AddGroup(file, "g"), "c", TdmsDataType.Int32).AppendData(1);
        using (TdmsFile file = OpenFile("test.tdms", TdmsFileAccess.Read))
        {
            TdmsChannelGroup group = file.GetChannelGroup("g");
            TdmsChannel channel = group.GetChannel("c");
            // Every write on a read-only file, including setting Author, fails in the native
            // library as TdmsException.
            Assert.Throws<TdmsException>(() => channel.AppendData(2));
            Assert.Throws<TdmsException>(() => group.AppendData(new[] { channel }, new[] { 2 }, TdmsDataLayout.NonInterleaved));
            Assert.Throws<TdmsException>(() => file.AddChannelGroup(Unlicensed.Group("h")));
            Assert.Throws<TdmsException>(() => group.AddChannel(Unlicensed.Channel("d", TdmsDataType.Int32)));
            Assert.Throws<TdmsException>(() => channel.AddProperty(Unlicensed.Property("p", TdmsPropertyDataType.Int32, 1)));
            Assert.Throws<TdmsException>(() => file.Author = "me");
        }
        using (TdmsFile file = OpenFile("test.tdms", TdmsFileAccess.Read))
        {
            // Reopening shows nothing changed: one group, one value, no property p, and Author
            // still empty.
            TdmsChannel channel = ((TdmsChannelGroup)Assert.Single(file.GetChannelGroups())).GetChannels()[0];
            Assert.Equal(new[] { 1 }, channel.GetData<int>());
            Assert.Null(channel.GetProperty("p"));
            Assert.Equal("", file.Author);
        }
    }

    [Fact]
    public void RenameIsRefusedForASiblingsNameAndMovesTheObjectInTheFile()
    {
        using (TdmsFile file = NewFile())
        {
            TdmsChannelGroup group = AddGroup(file, "G");
            TdmsChannel channel = AddChannel(group, "c", TdmsDataType.Int32);
            TdmsChannel sibling = AddChannel(group, "d", TdmsDataType.Int32);
            channel.AddProperty(Unlicensed.Property("p", TdmsPropertyDataType.Int32, 7));
            channel.AppendData(new[] { 1, 2 });
            file.Save();
            // Renames come after a save, so they must change names already stored in the file.
            group.Name = "G2";
            channel.Name = "c2";
            // A channel may not take a sibling's name.
            Assert.Throws<TdmsException>(() => sibling.Name = "c2");
            // The old group name is free again, so a new group G can be added, and the append goes
            // to the renamed channel.
            AddGroup(file, "G");
            channel.AppendData(3);
        }
        // Latin1 maps each byte to one character, so the file's object paths can be searched as
        // text.
        string text = System.Text.Encoding.Latin1.GetString(System.IO.File.ReadAllBytes(PathOf("test.tdms")));
        // No channel path under G and no path to a channel c remain; the trailing slash matters
        // because the new group G still has the path /'G'.
        Assert.DoesNotContain("/'G'/", text);
        Assert.DoesNotContain("'/'c'", text);
        using (TdmsFile file = OpenFile("test.tdms", TdmsFileAccess.Read))
        {
            // The renamed group keeps its position before the new one, with its data and property.
            Assert.Equal(new[] { "G2", "G" }, file.GetChannelGroups().Select(g => g.Name));
            TdmsChannel channel = file.GetChannelGroup("G2").GetChannel("c2");
            Assert.Equal(new[] { 1, 2, 3 }, channel.GetData<int>());
            Assert.Equal(7, channel.GetProperty("p").GetValue<int>());
            // Channel order within the group is unchanged by the rename.
            Assert.Equal(new[] { "c2", "d" }, file.GetChannelGroup("G2").GetChannels().Select(c => c.Name));
        }
    }
}
