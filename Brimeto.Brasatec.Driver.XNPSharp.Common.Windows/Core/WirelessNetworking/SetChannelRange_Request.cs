/*
 * Builds the SetChannelRange command, function 6 on interface 253: a RadioFrequency value, a list
 * of 16-bit channels and a 16-bit server channel. ToBinaryStream writes these in the order
 * frequency, channels, server channel, and ParseBinaryStream reads them back the same way. Because
 * the request both writes and parses, one instance can be written to a stream and read back into
 * another with equal fields. The field types and byte order are the same as
 * GetChannelRange_Response's, so a value read with one can be sent with the other.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace Brimeto.Core.WirelessNetworking
{
    [Brimeto.Types.Request()]
    internal class SetChannelRange_Request : Brimeto.Types.Devices.DeviceRequest<SetChannelRange_Request>
    {
        
        private RadioFrequency Frequency_value;

        private Brimeto.Types.TArray<Brimeto.Types.TU16> Channels_value;

        private Brimeto.Types.TU16 ServerChannel_value;

        public const byte Id = 6;
        
        public SetChannelRange_Request()
        {
            // Defaults are Invalid, an empty list and a default server channel, so serializing an
            // untouched request still writes all three fields.
            Frequency_value = RadioFrequency.Invalid;
            Channels_value = new Brimeto.Types.TArray<Brimeto.Types.TU16>();
            ServerChannel_value = new Brimeto.Types.TU16();
        }
        
        /// <summary>
        /// Keeps the passed objects without checking or copying them itself; the setters below act
        /// the same way.
        /// </summary>
        public SetChannelRange_Request(RadioFrequency frequency, Brimeto.Types.TArray<Brimeto.Types.TU16> channels, Brimeto.Types.TU16 serverChannel)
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
        /// Converts between the TU16[] that callers use and the TArray&lt;TU16&gt; that is stored,
        /// relying on the casts defined between those two types in both directions.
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
            get
            {
                return false;
            }
        }
        
        /// <summary>
        /// Returns the Id constant, 6, which differs from GetChannelRange's 7 on the same interface
        /// 253.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return Id;
            }
        }
        
        public override string Func_Name
        {
            get
            {
                return "SetChannelRange";
            }
        }
        
        public override byte Func_InterfaceId
        {
            get
            {
                return 253;
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return ((Brimeto.Types.TU16)(((ushort)(2))));
            }
        }
        
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The enum is written first through WriteEnum, then the array and server channel
                // write themselves; ParseBinaryStream expects this exact order.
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
                // Mirrors ToBinaryStream step by step: the frequency enum, then the channel array
                // via UnPack, then the server channel.
                this.Frequency_value = ((RadioFrequency)(CalrivoSerializeRoot.ReadEnum<RadioFrequency>(reader)));
                Types.Globals.UnPack(reader, out this.Channels_value);
                Types.Globals.UnPack(reader, out this.ServerChannel_value);
                // Set only after all three reads succeed. If any read throws, earlier fields keep
                // what they read, the status becomes Failed and the exception is rethrown.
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
