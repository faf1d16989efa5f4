/*
 * Implements the subscription exchange between a client and the server. Subscribe_Request carries
 * a SubscriptionCommand, a subscription selector and three device filters (type, address and
 * serial) in a fixed write and read order. Subscribe_Response answers it with an empty body: it
 * writes nothing and marks itself Complete when parsed. Both classes report Id 1, the name
 * "Subscribe", interface value 255 and a DefaultTimeOut of 3.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    ////// Subscribe_Request class
    ////// The Request to subscribe and unsubscribe to event notifications from the
    ////// server.  Clients use this class to send a Subscribe_Request to the server specifying the
    ////// parameters required to add or update a subscription or remove all their subscriptions.
    ////// <P> A Response of type Subscribe_Response will be returned when the server finishes processing the Subscribe_Request.
    ////// </P>
    [Request]
    [UsesMapping]
    class Subscribe_Request : DeviceRequest<Subscribe_Request>
    {
        public const byte Id = 1;

        public Subscribe_Request()
        {
            // The command starts at None and each filter as a fresh TU8, TU16 or TU32, so
            // serializing a default request dereferences no null member.
            Command = SubscriptionCommand.None;
            Subscription = new TU8();
            FilterDeviceType = new TU8();
            FilterDeviceAddress = new TU16();
            FilterDeviceSerial = new TU32();
        }

        /// <summary>
        /// Arguments are stored as given; a null filter makes ToBinaryStream throw when it calls
        /// that filter's ToBinaryStream.
        /// </summary>
        public Subscribe_Request(SubscriptionCommand command, TU8 subscription, TU8 filterDeviceType,
            TU16 filterDeviceAddress, TU32 filterDeviceSerial)
        {

            this.Command = command; 
            this.Subscription = subscription;
            this.FilterDeviceType = filterDeviceType;
            this.FilterDeviceAddress = filterDeviceAddress;
            this.FilterDeviceSerial = filterDeviceSerial;
        }

        private SubscriptionCommand command;

        public SubscriptionCommand Command
        {
            get { return command; }
            set { command = value; }
        }

        private TU8 subscription;

        public TU8 Subscription
        {
            get { return subscription; }
            set { subscription = value; }
        }

        private TU8 filterDeviceType;
        /// <summary>
        /// Device Target Id.
        /// </summary>
        [Mapping("MyClientTargetId")]
        public TU8 FilterDeviceType
        {
            get { return filterDeviceType; }
            set { filterDeviceType = value; }
        }

        private TU16 filterDeviceAddress;

        /// <summary>
        /// This mapping name mentions a serial even though the property is the 16-bit address;
        /// FilterDeviceSerial itself has no Mapping attribute.
        /// </summary>
        [Mapping("MyClientTargetSerial")]
        public TU16 FilterDeviceAddress
        {
            get { return filterDeviceAddress; }
            set { filterDeviceAddress = value; }
        }

        private TU32 filterDeviceSerial;

        public TU32 FilterDeviceSerial
        {
            get { return filterDeviceSerial; }
            set { filterDeviceSerial = value; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return Id; }
        }

        public override string Func_Name
        {
            get { return "Subscribe"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            // The value is fixed at 3, the same as Subscribe_Response's.
            get { return (TU16)3; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The order is command, subscription, device type (8-bit), address (16-bit), then
                // serial (32-bit). ParseBinaryStream reads the same sequence with matching widths,
                // so changing one field's type on only one side misaligns every later field.
                CalrivoSerializeRoot.WriteEnum<SubscriptionCommand>(command, writer);
                subscription.ToBinaryStream(writer);
                filterDeviceType.ToBinaryStream(writer);
                filterDeviceAddress.ToBinaryStream(writer);
                filterDeviceSerial.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads back in the write order, unpacking each value directly into its backing
                // field.
                command = (SubscriptionCommand)CalrivoSerializeRoot.ReadEnum<SubscriptionCommand>(reader);
                Globals.UnPack<TU8>(reader, out subscription);
                Globals.UnPack<TU8>(reader, out filterDeviceType);
                Globals.UnPack<TU16>(reader, out filterDeviceAddress);
                Globals.UnPack<TU32>(reader, out filterDeviceSerial);
                Parsed = ParsedStatus.Complete;

            }
            catch (Exception)
            {
                // Fields unpacked before the failure keep their new values; for example, command
                // and subscription are already updated if the device type fails.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    ////// Subscribe_Response  class
    ////// This object is used to return the status of a Subscribe_Request.
    [Response]
    class Subscribe_Response : DeviceResponse<Subscribe_Response>
    {
        /// <summary>
        /// This is the same Id value that Subscribe_Request uses.
        /// </summary>
        public const byte Id = 1;

        public Subscribe_Response()
        {
            
        }




        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return Id; }
        }

        public override string Func_Name
        {
            get { return "Subscribe"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 255; }
        }


        public override TU16 DefaultTimeOut
        {
            get { return (TU16)3; }
        }

        /// <summary>
        /// The response has no payload, so nothing is written.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Nothing is consumed from reader; the response counts as fully parsed as soon as
                // this method runs.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

}
