/*
 * Holds the answer to GetChannelRange: a RadioFrequency value, a list of 16-bit channels and a
 * separate 16-bit server channel. ToBinaryStream writes the three fields in the order frequency,
 * channels, server channel, and ParseBinaryStream reads them back in that same order, so the two
 * methods together define the byte layout. Any new field must be added at the same position in
 * both. The layout and field types are the same as SetChannelRange_Request's, so values can be
 * copied between the two field by field.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace Brimeto.Core.WirelessNetworking
{
    [Brimeto.Types.Response()]
    internal class GetChannelRange_Response : Brimeto.Types.Devices.DeviceResponse<GetChannelRange_Response>
    {
        
        private RadioFrequency Frequency_value;

        private Brimeto.Types.TArray<Brimeto.Types.TU16> Channels_value;

        private Brimeto.Types.TU16 ServerChannel_value;

        public const byte Id = 7;
        
        public GetChannelRange_Response()
        {
            // A fresh instance starts with Frequency set to Invalid, an empty channel list and a
            // default server channel, so every field already has a value to write before any
            // property is set.
            Frequency_value = RadioFrequency.Invalid;
            Channels_value = new Brimeto.Types.TArray<Brimeto.Types.TU16>();
            ServerChannel_value = new Brimeto.Types.TU16();
        }
        
        /// <summary>
        /// Stores the given objects as they are, with no checks; the property setters below do the
        /// same.
        /// </summary>
        public GetChannelRange_Response(RadioFrequency frequency, Brimeto.Types.TArray<Brimeto.Types.TU16> channels, Brimeto.Types.TU16 serverChannel)
        {
            this.Frequency_value = frequency;
            this.Channels_value = channels;
            this.ServerChannel_value = serverChannel;
        }
        
        public RadioFrequency Frequency
        {
            get
            {
                return this.Frequency_value;
            }
            set
            {
                this.Frequency_value = value;
            }
        }
        
        /// <summary>
        /// Exposes the list as a plain TU16[] through the cast defined between TArray&lt;TU16&gt;
        /// and TU16[]. The setter casts back, so callers work with arrays while the field keeps the
        /// TArray form that has its own ToBinaryStream.
        /// </summary>
        public Brimeto.Types.TU16[] Channels
        {
            get
            {
                return ((Brimeto.Types.TU16[])(this.Channels_value));
            }
            set
            {
                this.Channels_value = ((Brimeto.Types.TArray<Brimeto.Types.TU16>)(value));
            }
        }
        
        public Brimeto.Types.TU16 ServerChannel
        {
            get
            {
                return this.ServerChannel_value;
            }
            set
            {
                this.ServerChannel_value = value;
            }
        }
        
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get {
                return false;
            }
        }
        
        /// <summary>
        /// Returns Id (7), the same function number and interface 253 that GetChannelRange_Request
        /// reports.
        /// </summary>
        public override byte Func_Id
        {
            get {
                return Id;
            }
        }
        
        public override string Func_Name
        {
            get {
                return "GetChannelRange";
            }
        }
        
        public override byte Func_InterfaceId
        {
            get {
                return 253;
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get {
                return ((Brimeto.Types.TU16)(((ushort)(2))));
            }
        }
        
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The enum goes first through WriteEnum, then the array and the server channel
                // write themselves; this order must mirror ParseBinaryStream exactly.
                CalrivoSerializeRoot.WriteEnum<RadioFrequency>(this.Frequency_value, writer);
                this.Channels_value.ToBinaryStream(writer);
                this.ServerChannel_value.ToBinaryStream(writer);
            }
            catch (Exception e)
            {
                throw;
            }
        }
        
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads in the order ToBinaryStream writes: the enum, then the channel array, then
                // the server channel. Reading out of order would assign bytes to the wrong fields.
                this.Frequency_value = ((RadioFrequency)(CalrivoSerializeRoot.ReadEnum<RadioFrequency>(reader)));
                Types.Globals.UnPack(reader, out this.Channels_value);
                Types.Globals.UnPack(reader, out this.ServerChannel_value);
                // Complete is set only after all three reads succeed. If a read throws, fields
                // already read keep their new values, the status becomes Failed and the exception
                // goes on to the caller.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception e)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
