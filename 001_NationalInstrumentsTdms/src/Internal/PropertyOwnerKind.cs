namespace NationalInstruments.Tdms.Internal
{
    /// <summary>
    /// Values 0, 1 and 2 keep their order: Start, Middle, End.
    /// </summary>
    internal enum PropertyOwnerKind
    {
        Start = 0,
        Middle = 1,
        End = 2,
    }
}
