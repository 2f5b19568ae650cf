namespace NationalInstruments.Tdms.Internal
{
    /// <summary>
    /// Values 0, 1 and 2 keep their order: File, ChannelGroup, Channel.
    /// </summary>
    internal enum PropertyOwnerKind
    {
        File = 0,
        ChannelGroup = 1,
        Channel = 2,
    }
}
