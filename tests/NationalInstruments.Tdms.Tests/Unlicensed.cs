using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using NationalInstruments.Tdms;

// Makes TdmsFile, TdmsChannelGroup, TdmsChannel and TdmsProperty objects without running their
// licensed public constructors: an uninitialized object gets the field values and calls that
// those constructors make after their licence check.
internal static class Unlicensed
{
    private const BindingFlags Members = BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic;

    public static TdmsFile File(string path, TdmsFileOptions options)
    {
        TdmsFile file = Make<TdmsFile>("_path", path, "_internalPath",
            (System.IO.Path.IsPathRooted(path) ? path : System.IO.Path.GetFullPath(path)).ToUpperInvariant(),
            "_autoSave", true, "_dateTimeKind", DateTimeKind.Local);
        Set(file, "_propertyCache", Cache(file));
        typeof(TdmsFile).GetMethod("Open", Members, new[] { typeof(TdmsFileOptions) })
            .Invoke(file, BindingFlags.DoNotWrapExceptions, null, new object[] { options }, null);
        return file;
    }

    public static TdmsChannelGroup Group(string name, string description = "")
    {
        TdmsChannelGroup group = Make<TdmsChannelGroup>("filePath", "", "internalChannelGroupName", name,
            "internalChannelGroupDescription", description);
        return Set(group, "cache", Cache(group));
    }

    public static TdmsChannel Channel(string name, TdmsDataType dataType, string description = "", string unitString = "")
    {
        TdmsChannel channel = Make<TdmsChannel>("filePath", "", "internalName", name, "channelDataType", dataType,
            "channelDescription", description, "channelUnitString", unitString);
        return Set(channel, "propertyCache", Cache(channel));
    }

    public static TdmsProperty Property(string name, TdmsPropertyDataType dataType, object value)
    {
        return Make<TdmsProperty>("_name", name, "_path", "", "_dataType", dataType, "_value", value);
    }

    private static object Cache(object owner)
    {
        Type cache = typeof(TdmsFile).Assembly.GetType("NationalInstruments.Tdms.Internal.PropertyCache");
        return cache.GetConstructor(Members, new[] { owner.GetType() }).Invoke(new[] { owner });
    }

    private static T Make<T>(params object[] fields)
    {
        T target = (T)RuntimeHelpers.GetUninitializedObject(typeof(T));
        for (int i = 0; i < fields.Length; i += 2)
            Set(target, (string)fields[i], fields[i + 1]);
        return target;
    }

    private static T Set<T>(T target, string field, object value)
    {
        typeof(T).GetField(field, Members).SetValue(target, value);
        return target;
    }
}
