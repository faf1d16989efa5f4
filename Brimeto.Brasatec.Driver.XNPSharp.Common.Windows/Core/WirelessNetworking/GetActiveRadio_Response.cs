/*
 * Holds the reply to function 14 on interface 253: an array of LinkTypeWrap entries.
 * ToBinaryStream delegates the whole payload to the TArray, and ParseBinaryStream rebuilds it
 * through Globals.UnPack. This means the array's own encoding, including how its length is stored,
 * decides the byte layout. Radios exposes the same data as a LinkTypeWrap[] through TArray's
 * casts.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Core.Supervisor;

namespace Brimeto.Core.WirelessNetworking
{
    [Response()]
    class GetActiveRadio_Response : DeviceResponse<GetActiveRadio_Response>
    {
        /// <summary>
        /// Starts as an empty TArray, so a freshly built reply can be serialized. The parameterised
        /// constructor stores the caller's array as given, and a null one would make ToBinaryStream
        /// throw.
        /// </summary>
        private TArray<LinkTypeWrap> radios;

        public const byte Id = 14;

        /// <summary>
        /// default constructor
        /// </summary>
        public GetActiveRadio_Response()
        {
            this.radios = new TArray<LinkTypeWrap>();
        }

        public GetActiveRadio_Response(TArray<LinkTypeWrap> radios)
        {
            this.radios = radios;
        }

        //############- nodes -################

        public LinkTypeWrap[] Radios
        {
            // Both directions go through TArray's explicit casts. The getter returns the array
            // form, and the setter replaces the field with the cast result.
            get { return (LinkTypeWrap[])this.radios; }
            set { this.radios = (TArray<LinkTypeWrap>)value; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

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
                return "GetActiveRadio";
            }
        }

        public override byte Func_InterfaceId
        {
            get { return 253; }
        }
        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)(ushort)2;
            }
        }

        #region IDeviceTypeSerializable Members

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                this.radios.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion

        #region IDeviceParseable<GetActiveRadio_Response> Members

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Replaces radios with the array that UnPack decodes. Parsed becomes Complete only
                // after this succeeds; otherwise it becomes Failed and the exception is rethrown.
                Globals.UnPack(reader, out this.radios);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }
}
