/*
 * Pairs a TU32 xnpHubChain value with a DeviceInstance as a DeviceValueType with TypeId 0xFF02.
 * ToBinaryStream and ParseBinaryStream write and read the two fields in the same order, so a
 * written value can be parsed back. Parsed records whether the last parse finished. Equals, == and
 * != compare the two fields as the other supervisor types do.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.Supervisor
{
    [Data]
    class UsbPosition : DeviceValueType
    {
        public const UInt16 TypeId = 0xFF02;

        private TU32 xnpHubChain;

        private DeviceInstance instance;

        /// <summary>
        /// Non-null defaults let Equals and ToBinaryStream run on an instance that has not been
        /// filled in.
        /// </summary>
        public UsbPosition()
        {
            xnpHubChain = new TU32();
            instance = new DeviceInstance();
        }

        public UsbPosition( TU32 xnpHubChain, DeviceInstance instance )
        {
            this.xnpHubChain = xnpHubChain;
            this.instance = instance;
        }

        public TU32 XnpHubChain
        {
            get { return xnpHubChain; }
            set { xnpHubChain = value; }
        }

        public DeviceInstance Instance
        {
            get { return instance; }
            set { instance = value; }
        }

        public override UInt16 Type_Id
        {
            get { return (UsbPosition.TypeId); }
        }

        public override int GetHashCode()
        {
            return (0);
        }

        public override bool Equals( object obj )
        {
            if (null == obj)
                return (false);

            // Only an exact runtime type match gets the field comparison; anything else defers to
            // base.Equals.
            if ( obj.GetType() != typeof( UsbPosition ) )
                return (base.Equals( obj ));

            UsbPosition a = (UsbPosition)obj;

            if ( !this.xnpHubChain.Equals( a.xnpHubChain ) )
                return (false);

            if ( !this.instance.Equals( a.instance ) )
                return (false);

            return (true);
        }

        public static bool operator ==( UsbPosition a, UsbPosition b )
        {
            if (Object.ReferenceEquals(a, b))
                return (true);

            // Reached only when the references differ, so if either side is null the two cannot be
            // equal.
            if ((null == ((object)a)) || (null == ((object)b)))
                return (false);

            return (a.Equals(b));
        }

        public static bool operator !=( UsbPosition a, UsbPosition b )
        {
            return (!(a == b));
        }

        public override void ToBinaryStream( BinaryWriter writer )
        {
            try
            {
                // xnpHubChain goes first and instance second, matching the read order in
                // ParseBinaryStream; changing one order without the other breaks the round trip.
                this.xnpHubChain.ToBinaryStream( writer );
                this.instance.ToBinaryStream( writer );
            }
            catch (Exception)
            {
                throw;
            }
        }

        // Reads an object stream into a value type
        public override void ParseBinaryStream( BinaryReader reader, int count )
        {
            try
            {
                Globals.UnPack( reader, out this.xnpHubChain );
                Globals.UnPack( reader, out this.instance );

                // Reached only if both fields were unpacked without an exception.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Records the failure before rethrowing; if reading instance failed, xnpHubChain
                // already holds its newly read value.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
