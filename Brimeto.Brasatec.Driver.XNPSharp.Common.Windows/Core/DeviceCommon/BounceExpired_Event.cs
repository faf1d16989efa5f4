/*
 * Defines a device event sent from the server that carries a data checksum and a packet number,
 * and writes those two fields to a binary stream. The event identifies itself through Func_Id 1,
 * Func_Name and interface 2. ToBinaryStream emits the checksum before the packet number, so that
 * order fixes the layout a reader must follow.
 */
using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{

    [DeviceEvent]
    internal class BounceExpired_Event: DeviceEventFromServer < BounceExpired_Event >
    {
        private TU32 _DataChecksum;
        private TU32 _PacketNumber;

        public const byte Id = 1;

        /// <summary>
        /// Starts both fields as fresh empty values, so ToBinaryStream has objects to call even
        /// when no property was set.
        /// </summary>
        public BounceExpired_Event()
        {
            _DataChecksum = new TU32();
            _PacketNumber = new TU32();
        }

        public BounceExpired_Event(TU32 dataChecksum, TU32 packetNumber)
        {
            _DataChecksum = dataChecksum; 
            _PacketNumber = packetNumber; 
        }

        public  TU32 DataChecksum 
        {
            get { return _DataChecksum; }
            set { _DataChecksum = value; }
        }

        public  TU32 PacketNumber 
        {
            get { return _PacketNumber; }
            set { _PacketNumber = value; }
        }


        public override byte Func_Id
        {
            get { return Id; } 
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name { get { return "BounceExpired"; } }

        public override byte Func_InterfaceId { get { return 2; } }

        /// <summary>
        /// Helps the BrimetoStream to format this object to a stream of bytes.
        /// </summary>
        /// <param name="writer">The binary writer object</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                _DataChecksum.ToBinaryStream(writer);
                _PacketNumber.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // A bare throw rethrows with the original stack trace; the catch adds no handling
                // of its own.
                throw;
            }
        }

    }
}
