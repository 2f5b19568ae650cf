/*
 * Holds the settings for writing an analog waveform: a save mode, whether to write scaled data, a
 * timing axis name, a timing type, and a flag for whether timing properties are included. Every
 * constructor funnels into one private constructor, which validates the enums and the axis name
 * before storing anything. The flag is false only when the parameterless constructor is used. The
 * public four-argument constructor and the setters for the axis name and timing type turn it on,
 * and no member turns it back off. Other code reads the flag and a string form of the timing type
 * through two internal properties.
 */
namespace NationalInstruments.Tdms
{
    using System;
    using NationalInstruments.Restricted;
    using System.Diagnostics.CodeAnalysis;

    /// <include file='Doc/TdmsAnalogWaveformWriteOptions.xml' path='TdmsWaveformWriteOptions/Class[@name="TdmsAnalogWaveformWriteOptions"]/docs/*'/>
    [ SuppressMessage("Microsoft.Naming", "CA1724:TypeNamesShouldNotMatchNamespaces") ]
    public sealed class TdmsAnalogWaveformWriteOptions
    {
        /// <summary>
        /// Defaults for the parameterless constructor: the global save setting, unscaled data, no
        /// timing properties, an empty axis name and Absolute timing.
        /// </summary>
        private const TdmsSaveFile defaultSaveFile = TdmsSaveFile.UseGlobalAutoSaveValue;
        private const bool defaultWriteScaledData = false;
        private const bool defaultIncludeTimingPropertiesAndChannel = false;
        private const string defaultTimingAxisName = "";
        private const TdmsWaveformTimingType defaultWaveformTimingType = TdmsWaveformTimingType.Absolute;
        private TdmsSaveFile saveFile;
        private bool writeScaledData;
        private bool containsTimingProperties;
        private string timingAxisName;
        private TdmsWaveformTimingType waveformTimingType;

        /// <include file='Doc/TdmsAnalogWaveformWriteOptions.xml' path='TdmsWaveformWriteOptions/Class[@name="TdmsAnalogWaveformWriteOptions"]/members/member[@name="M:TdmsAnalogWaveformWriteOptions"]/docs/*'/>
        public TdmsAnalogWaveformWriteOptions()
            : this(defaultSaveFile, defaultWriteScaledData, defaultIncludeTimingPropertiesAndChannel, defaultTimingAxisName, defaultWaveformTimingType)
        {
        }

        /// <include file='Doc/TdmsAnalogWaveformWriteOptions.xml' path='TdmsWaveformWriteOptions/Class[@name="TdmsAnalogWaveformWriteOptions"]/members/member[@name="M:TdmsAnalogWaveformWriteOptions(NationalInstruments.Tdms.TdmsSaveFile,System.Boolean,System.String,NationalInstruments.Tdms.TdmsWaveformTimingType)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods", MessageId = "2:value") ]
        public TdmsAnalogWaveformWriteOptions(TdmsSaveFile saveFile, bool writeScaledData, string timingAxisName, TdmsWaveformTimingType waveformTimingType)
            : this(saveFile, writeScaledData, true, timingAxisName, waveformTimingType)
        {
        }

        /// <include file='Doc/TdmsAnalogWaveformWriteOptions.xml' path='TdmsWaveformWriteOptions/Class[@name="TdmsAnalogWaveformWriteOptions"]/members/member[@name="M:TdmsAnalogWaveformWriteOptions(NationalInstruments.Tdms.TdmsSaveFile,System.Boolean,System.Boolean,System.String,NationalInstruments.Tdms.TdmsWaveformTimingType)"]/docs/*'/>
        [ SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods", MessageId = "3:value") ]
        private TdmsAnalogWaveformWriteOptions(TdmsSaveFile saveFile, bool writeScaledData, bool containsTimingProperties, string timingAxisName, TdmsWaveformTimingType waveformTimingType)
        {
            // Enum.IsDefined rejects values cast from integers outside the declared members, so
            // (TdmsSaveFile)3 throws here.
            if( !Enum.IsDefined(typeof(TdmsSaveFile), saveFile) )
                throw ExceptionBuilderBase.InvalidEnumArgument("saveFile", (int)saveFile, typeof(TdmsSaveFile));
            // Null is refused, but an empty axis name is accepted; the default itself is empty.
            if( timingAxisName == null )
                throw ExceptionBuilderBase.ArgumentNull("timingAxisName");
            if( !Enum.IsDefined (typeof(TdmsWaveformTimingType), waveformTimingType) )
                throw ExceptionBuilderBase.InvalidEnumArgument("waveformTimingType", (int)waveformTimingType, typeof(TdmsWaveformTimingType));

            this.saveFile = saveFile;
            this.writeScaledData = writeScaledData;
            // Stored as passed: false from the parameterless path, true from the public
            // four-argument one.
            this.containsTimingProperties = containsTimingProperties;
            this.timingAxisName = timingAxisName;
            this.waveformTimingType = waveformTimingType;
        }

        /// <include file='Doc/TdmsAnalogWaveformWriteOptions.xml' path='TdmsWaveformWriteOptions/Class[@name="TdmsAnalogWaveformWriteOptions"]/members/member[@name="P:SaveFile"]/docs/*'/>
        public TdmsSaveFile SaveFile
        {
            get
            {
                return saveFile;
            }
            set
            {
                // Uses the same membership check as the constructor; an out-of-range value leaves
                // the old setting untouched.
                if( !Enum.IsDefined(typeof(TdmsSaveFile), value) )
                    throw ExceptionBuilderBase.InvalidEnumArgument("value", (int)value, typeof(TdmsSaveFile));
                saveFile = value;
            }
        }

        /// <include file='Doc/TdmsAnalogWaveformWriteOptions.xml' path='TdmsWaveformWriteOptions/Class[@name="TdmsAnalogWaveformWriteOptions"]/members/member[@name="P:WriteScaledData"]/docs/*'/>
        public bool WriteScaledData
        {
            get
            {
                return writeScaledData;
            }
            set
            {
                writeScaledData = value;
            }
        }

        /// <include file='Doc/TdmsAnalogWaveformWriteOptions.xml' path='TdmsWaveformWriteOptions/Class[@name="TdmsAnalogWaveformWriteOptions"]/members/member[@name="P:TimingAxisName"]/docs/*'/>
        public string TimingAxisName
        {
            get
            {
                return timingAxisName;
            }
            set
            {
                // Null throws before anything changes, so the timing flag stays as it was.
                if( value == null )
                    throw ExceptionBuilderBase.ArgumentNull("value");
                timingAxisName = value;
                // Any assignment, even of the current name or an empty one, marks timing
                // properties as included.
                containsTimingProperties = true;
            }
        }

        /// <include file='Doc/TdmsAnalogWaveformWriteOptions.xml' path='TdmsWaveformWriteOptions/Class[@name="TdmsAnalogWaveformWriteOptions"]/members/member[@name="P:WaveformTimingType"]/docs/*'/>
        public TdmsWaveformTimingType WaveformTimingType
        {
            get
            {
                return waveformTimingType;
            }
            set
            {
                if( !Enum.IsDefined (typeof(TdmsWaveformTimingType), value) )
                    throw ExceptionBuilderBase.InvalidEnumArgument("value", (int)value, typeof(TdmsWaveformTimingType));
                waveformTimingType = value;
                // As with TimingAxisName, setting the timing type switches timing properties on
                // for good.
                containsTimingProperties = true;
            }
        }

        internal string WaveformTimingTypeString
        {
            get
            {
                // The text form is computed from the stored enum by TdmsDataConverter on every
                // read; nothing is cached.
                return Internal.TdmsDataConverter.TdmsWaveformTimingTypeToString(waveformTimingType);
            }
        }

        internal bool ContainsTimingProperties
        {
            get
            {
                // Read-only from outside; it changes only through the choice of constructor or
                // through the two timing setters.
                return containsTimingProperties;
            }
        }
    }
}
