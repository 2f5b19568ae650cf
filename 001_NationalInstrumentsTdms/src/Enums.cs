namespace NationalInstruments.Tdms 
{
    using System;

    /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsByteOrder"]/docs/*'/>
    public enum TdmsByteOrder
    {
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsByteOrder"]/members/member[@name="F:BigEndian"]/docs/*'/>
        BigEndian = 0,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsByteOrder"]/members/member[@name="F:Native"]/docs/*'/>
        Native = 1,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsByteOrder"]/members/member[@name="F:LittleEndian"]/docs/*'/>
        LittleEndian = 2,
    }

    /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataLayout"]/docs/*'/>
    public enum TdmsDataLayout
    {
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataLayout"]/members/member[@name="F:NonInterleaved"]/docs/*'/>
        NonInterleaved = 0,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataLayout"]/members/member[@name="F:Interleaved"]/docs/*'/>
        Interleaved = 1,
    }

    /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/docs/*'/>
    public enum TdmsDataType
    {
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:Int8"]/docs/*'/>
        Int8 = 1,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:UInt8"]/docs/*'/>
        UInt8 = 5,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:Int16"]/docs/*'/>
        Int16 = 2,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:UInt16"]/docs/*'/>
        UInt16 = 6,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:Int32"]/docs/*'/>
        Int32 = 3,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:UInt32"]/docs/*'/>
        UInt32 = 7,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:Int64"]/docs/*'/>
        Int64 = 4,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:UInt64"]/docs/*'/>
        UInt64 = 8,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:Float"]/docs/*'/>
        Float = 9,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:Double"]/docs/*'/>
        Double = 10,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:String"]/docs/*'/>
        String = 32,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:Boolean"]/docs/*'/>
        Boolean = 33,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsDataType"]/members/member[@name="F:DateTime"]/docs/*'/>
        DateTime = 68,
    }

    /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsFileFormat"]/docs/*'/>
    public enum TdmsFileFormat
    {
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsFileFormat"]/members/member[@name="F:Version10"]/docs/*'/>
        Version10 = 1,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsFileFormat"]/members/member[@name="F:Version20"]/docs/*'/>
        Version20 = 2,
    }

    /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsFileAccess"]/docs/*'/>
    public enum TdmsFileAccess
    {
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsFileAccess"]/members/member[@name="F:Read"]/docs/*'/>
        Read= 0,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsFileAccess"]/members/member[@name="F:ReadWrite"]/docs/*'/>
        ReadWrite = 1,
    }

    /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/docs/*'/>
    public enum TdmsPropertyDataType
    {
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:Int8"]/docs/*'/>
        Int8 = 1,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:UInt8"]/docs/*'/>
        UInt8 = 5,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:Int16"]/docs/*'/>
        Int16 = 2,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:UInt16"]/docs/*'/>
        UInt16 = 6,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:Int32"]/docs/*'/>
        Int32 = 3,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:UInt32"]/docs/*'/>
        UInt32 = 7,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:Int64"]/docs/*'/>
        Int64 = 4,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:UInt64"]/docs/*'/>
        UInt64 = 8,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:Float"]/docs/*'/>
        Float = 9,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:Double"]/docs/*'/>
        Double = 10,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:String"]/docs/*'/>
        String = 32,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:Boolean"]/docs/*'/>
        Boolean = 33,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsPropertyDataType"]/members/member[@name="F:DateTime"]/docs/*'/>
        DateTime = 68,
    }

    /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsSaveFile"]/docs/*'/>
    public enum TdmsSaveFile
    {
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsSaveFile"]/members/member[@name="F:UseGlobalAutoSaveValue"]/docs/*'/>
        UseGlobalAutoSaveValue = 0,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsSaveFile"]/members/member[@name="F:SaveFile"]/docs/*'/>
        SaveFile = 1,
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsSaveFile"]/members/member[@name="F:DoNotSaveFile"]/docs/*'/>
        DoNotSaveFile = 2,
    }

    /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsWaveformLayout"]/docs/*'/>
    public enum TdmsWaveformLayout
    {
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsWaveformLayout"]/members/member[@name="NoTimeChannel"]/docs/*'/>
        NoTimeChannel = 0,

        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsWaveformLayout"]/members/member[@name="SingleTimeChannel"]/docs/*'/>
        SingleTimeChannel = 1,

        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsWaveformLayout"]/members/member[@name="PairedTimeAndSampleChannels"]/docs/*'/>
        PairedTimeAndSampleChannels = 2
    }

    /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsWaveformTimingType"]/docs/*'/>
    public enum TdmsWaveformTimingType
    {
        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsWaveformTimingType"]/members/member[@name="F:Relative"]/docs/*'/>
        Relative = 0,

        /// <include file='Doc/Enums.xml' path='Enums/Enum[@name="TdmsWaveformTimingType"]/members/member[@name="Absolute"]/docs/*'/>
        Absolute = 1,
    }
}
