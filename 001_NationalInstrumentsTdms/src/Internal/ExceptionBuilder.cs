/*
 * Builds the exceptions raised by the TDMS layer. CheckErrorAndThrow turns a negative native
 * status into an exception whose text comes from the native library's error description, and uses
 * a fixed text if that lookup fails. Every other factory formats a fixed or argument-filled
 * message with the invariant culture. It then hands the message to an inherited helper whose name
 * picks the exception kind, such as InvalidArgument, InvalidOperation or ObjectDisposed. Factories
 * return the exception instead of throwing it, so the caller throws the result, as
 * CheckErrorAndThrow does with TdmsError.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Globalization;
using NationalInstruments.Restricted;
using System.Runtime.InteropServices;

namespace NationalInstruments.Tdms.Internal
{

    internal sealed class ExceptionBuilder : ExceptionBuilderBase
    {

        /// <summary>
        /// The private constructor keeps the class from being instantiated, since all its other
        /// members are static; the suppression stops the analyzer from reporting this never-called
        /// constructor as dead code.
        /// </summary>
        [SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        private ExceptionBuilder()
        {
        }

        /// <summary>
        /// Only negative status values count as errors, so zero and positive values return without
        /// effect. For example, status -3 throws the exception built by TdmsError(-3), while 0 or 2
        /// return silently.
        /// </summary>
        public static void CheckErrorAndThrow(int status)
        {
            if (status < 0)
            {
                // Builds the exception through TdmsError, which keeps the native code alongside
                // the message, and throws it from here.
                throw TdmsError(status);
            }
        }

        /// <summary>
        /// Returns the exception without throwing it: a TdmsException carrying the native error
        /// code and the library's text for it, passed through the inherited Trace helper first.
        /// </summary>
        public static Exception TdmsError(int error)
        {
            string errorMessage;

            // Any failure during the lookup, such as the native library failing to load or handing
            // back no text, lands in the catch, so the lookup cannot stop an exception from being
            // built.
            try
            {

                // The native library returns a pointer to an ANSI C string describing the code;
                // this method only reads it and does not free it.
                IntPtr ptr = TdmsNativeMethods.TDMS_GetLibraryErrorDescription(error);
                // Marshal.PtrToStringAnsi copies the text into a managed string and returns null
                // for a zero pointer; a null result makes the Replace call below throw
                // NullReferenceException, which the catch turns into the fallback message.
                errorMessage = Marshal.PtrToStringAnsi(ptr);

                // Convert LINE FEED to CARRIAGE RETURN + LINE FEED needed in .NET
                errorMessage = errorMessage.Replace("\n", Environment.NewLine);
            }
            catch (Exception)
            {
                // Fallback text for when the description could not be read; the numeric error code
                // still reaches the exception below.
                errorMessage = String.Format(CultureInfo.InvariantCulture, "Could not get error message.");
            }

            // Both the text and the original code are passed to TdmsException, so the number
            // survives even when only the fallback text was available.
            return ExceptionBuilder.Trace(new TdmsException(errorMessage, error));
        }

        /// <summary>
        /// A null argumentName does not throw here, because String.Format writes a null argument as
        /// empty text.
        /// </summary>
        [SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods")]
        public static Exception ArgumentLessThanZero(string argumentName)
        {
            // For argumentName "count" the message reads "count is less than zero."; the inherited
            // ArgumentOutOfRange helper chooses the exception kind.
            return ArgumentOutOfRange(String.Format(CultureInfo.InvariantCulture, "{0} is less than zero.", argumentName));
        }

        [SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods")]
        public static Exception ArgumentGreaterThanCount(string argumentName)
        {
            // For argumentName "index" the message reads "index is greater than the number of
            // elements."
            return ArgumentOutOfRange(String.Format(CultureInfo.InvariantCulture, "{0} is greater than the number of elements.", argumentName));
        }

        [SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods")]
        public static Exception ArgumentGreaterThanLength(string argumentName)
        {
            // Unlike the neighbouring range checks, this one goes through InvalidArgument rather
            // than ArgumentOutOfRange, so exceeding an array length is reported through a
            // different helper than exceeding an element count.
            return InvalidArgument(String.Format(CultureInfo.InvariantCulture, "{0} is greater than the array length.", argumentName));
        }

        [SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods")]
        public static Exception ArgumentCountZero(string argumentName)
        {
            // The argument names the parameter whose element count is zero, e.g. "The number of
            // elements in values is zero."
            return ArgumentOutOfRange(String.Format(CultureInfo.InvariantCulture, "The number of elements in {0} is zero.", argumentName));
        }

        public static Exception NotEnoughCapacity()
        {
            // No format arguments are given, so String.Format returns the sentence as written; the
            // same holds for every later factory that formats a fixed sentence.
            return InvalidArgument(String.Format(CultureInfo.InvariantCulture, "The number of elements in the source array is greater than the space available in the destination array."));
        }

        public static Exception FilePathNotTdmsFile()
        {
            return InvalidArgument(String.Format(CultureInfo.InvariantCulture, "The specified file is not a TDMS file."));
        }

        public static Exception InvalidFilePath()
        {
            return InvalidArgument(String.Format(CultureInfo.InvariantCulture, "The specified file path is in an invalid format."));
        }

        public static Exception FileNotInitialized()
        {
            // Routed through ObjectDisposed rather than InvalidOperation, so using a file that is
            // not open is reported as a disposed-object case.
            return ObjectDisposed(String.Format(CultureInfo.InvariantCulture, "This operation is only valid when the TDMS file is open."));
        }

        public static Exception ChannelGroupNotInitialized()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "This operation is not valid until the channel group has been associated with a TDMS file."));
        }

        public static Exception ChannelGroupDisposed()
        {
            // Passes the namespace-qualified type name from Type.ToString instead of a sentence;
            // the name tells which kind of object was disposed, and ChannelDisposed below does the
            // same for TdmsChannel.
            return ObjectDisposed(typeof(TdmsChannelGroup).ToString());
        }

        public static Exception ChannelNotInitialized()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "This operation is not valid until the channel has been associated with a TDMS channel group."));
        }

        public static Exception ChannelDisposed()
        {
            return ObjectDisposed(typeof(TdmsChannel).ToString());
        }

        public static Exception PropertyNotInitialized()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "This operation is not valid until the property has been associated with a TDMS file, channel group, or channel."));
        }

        public static Exception ChannelGroupAlreadyMemberOfFile()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The specified channel group is already a member of a TDMS file."));
        }

        public static Exception ChannelAlreadyMemberOfChannelGroup()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The specified channel is already a member of a TDMS channel group."));
        }

        public static Exception PropertyAlreadyMember()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The specified property is already a member of a TDMS file, channel group, or channel."));
        }

        public static Exception PropertyNameAlreadyExists()
        {
            // Distinct from PropertyAlreadyMember: this text reports a name clash with a different
            // property, while that one reports that the same property object already has an owner.
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "A property with the specified name is already a member of a TDMS file, channel group, or channel."));
        }

        public static Exception PropertyNotMemberOfCollection()
        {
            return InvalidArgument(String.Format(CultureInfo.InvariantCulture, "The specified property name is not a member of the property collection."));
        }

        public static Exception MethodTypeDoesNotMatchChannelDataType()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The type parameter of the method does not match the data type of the TDMS channel data."));
        }

        public static Exception MethodTypeDoesNotMatchPropertyDataType()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The type parameter of the method does not match the data type of the TDMS property."));
        }

        public static Exception ChannelDataTypeMustBeDoubleForScaledData()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The data type of the TDMS channel must be type double for writing scaled waveform data."));
        }

        public static Exception DataIndexOutOfRange()
        {
            // The message describes the valid range 0 to count minus one; with 10 values, indexes
            // -1 and 10 are the cases it names.
            return IndexOutOfRange(String.Format(CultureInfo.InvariantCulture, "The index is less than zero or greater than or equal to the number of data values."));
        }

        public static Exception DataCountOutOfRange()
        {
            return ArgumentOutOfRange(String.Format(CultureInfo.InvariantCulture, "The count is less than zero or index plus count is greater than or equal to the number of data values."));
        }

        [SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods")]
        public static Exception TypedMethodDoesNotSupportDataType(Type invalidType)
        {
            // invalidType.Name gives the short type name, e.g. "Decimal" for typeof(decimal); a
            // null invalidType throws NullReferenceException here before any exception is built.
            return InvalidArgument(String.Format(CultureInfo.InvariantCulture, "The strongly typed method does not support objects of type {0}.", invalidType.Name));
        }

        public static Exception ChannelNotMemberOfChannelGroup()
        {
            return InvalidArgument(String.Format(CultureInfo.InvariantCulture, "The specified channel is not a member of the channel group."));
        }

        public static Exception WritingSingleWaveformNotSupported()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "Writing a waveform with a single time channel is not supported."));
        }

        public static Exception WritingMultipleDigitalWaveformNotSupported()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "Writing a digital waveform with paired time channels is not supported."));
        }

        public static Exception NoCorrespondingTimingChannel()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The specified waveform channel does not have a corresponding timing channel."));
        }

        public static Exception TimingChannelNotValid()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The corresponding timing channel does not contain valid time stamps."));
        }

        public static Exception ChannelDataNotWaveform(string channelName)
        {
            // The channel name is placed inside single quotes, e.g. channel "Voltage" gives "The
            // specified channel 'Voltage' does not contain recognizable waveform data."; the same
            // quoting is used by the other channel-name factories below.
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The specified channel '{0}' does not contain recognizable waveform data.", channelName));
        }

        [SuppressMessage("Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods")]
        public static Exception ChannelDoesNotMatchWaveformLayout(string channelName)
        {
            return InvalidArgument(String.Format(CultureInfo.InvariantCulture, "The specified channel '{0}' is not a valid waveform channel within the current waveform layout.", channelName));
        }

        public static Exception WaveformDoesNotMatchWaveformLayout(string channelName)
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The timing of the specified waveform does not match the waveform layout of channel '{0}'.", channelName));
        }

        public static Exception SampleAndTimeStampCountNotEqual(string channelName)
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The number of time stamps on the timing channel associated with the specified channel '{0}' is not equal to the number of data samples.", channelName));
        }

        public static Exception ChannelsDoNotMatchWaveformLayout()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The channels in the channel group do not match the current waveform layout."));
        }

        public static Exception NotEnoughDigitalWaveformChannels()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "There are more signals in the digital waveform than channels in the channel group."));
        }

        public static Exception MismatchedArrays()
        {
            return InvalidArgument(String.Format(CultureInfo.InvariantCulture, "The number of elements in the array parameters must be the same."));
        }

        public static Exception ChannelNotFirstDigitalSignal(string channelName)
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The specified channel '{0}' is not the first digital signal line in the waveform.", channelName));
        }

        public static Exception DigitalWaveformLayoutNotSupported()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The single time channel and paired time channel waveform layouts are not supported for digital waveforms."));
        }

        public static Exception DigitalDataNotBytes()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "Digital waveform data must be of type UInt8."));
        }

        public static Exception DigitalDataNotDigitalState()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "Digital waveform data must be a valid digital waveform state."));
        }

        public static Exception CompressedDigitalWaveformNoData()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The compressed digital waveform does not contain any data."));
        }

        public static Exception DigitalCompressionNotUInt()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The compression channel for digital waveform data must be of type UInt32."));
        }

        public static Exception UnknownDataType()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "Unknown TDMS data type."));
        }

        public static Exception UnsupportedTdmsDataType()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "This channel or property value contains a data type that is not recognized by this version of Measurement Studio."));
        }

        public static Exception MethodNotSupported()
        {
            // Unlike the other factories, this message is passed straight to NotSupported without
            // String.Format.
            return NotSupported("The method or operation is not supported.");
        }

        public static Exception UnknownWaveformLayout()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "Unknown waveform layout."));
        }

        public static Exception UnknownWaveformTimingType()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "Unknown waveform timing type."));
        }

        public static Exception OpeningNonExistentFileForReading(string path)
        {
            // The path is embedded in double quotes, e.g. path data.tdms gives The file
            // "data.tdms" does not exist to open it in Read mode.
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "The file \"{0}\" does not exist to open it in Read mode.", path));
        }

        public static Exception WriteStringDataInterleaved()
        {
            // The three interleaved-write factories split by cause: string data and the older file
            // version go through NotSupported, while writing without auto save goes through
            // InvalidOperation.
            return NotSupported(String.Format(CultureInfo.InvariantCulture, "Writing string data in interleaved data format is not supported."));
        }

        public static Exception WriteDataInterleaved10()
        {
            return NotSupported(String.Format(CultureInfo.InvariantCulture, "Writing interleaved data is only supported for TDMS verion 2.0 and later."));
        }

        public static Exception WriteDataInterleavedNoAutoSave()
        {
            return InvalidOperation(String.Format(CultureInfo.InvariantCulture, "Writing interleaved data without auto save is not supported."));
        }
    }
}
