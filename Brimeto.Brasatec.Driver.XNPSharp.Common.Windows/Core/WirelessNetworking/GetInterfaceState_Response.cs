/*
 * Carries the reply to function 9 on interface 253: a single InterfaceState enum value. The state
 * is set by a constructor or the InterfaceState property. It is written by ToBinaryStream and
 * restored by ParseBinaryStream, both through CalrivoSerializeRoot's enum helpers, and Parsed
 * records whether the restore succeeded.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;

namespace Brimeto.Core.WirelessNetworking
{
    [Response()]
    class GetInterfaceState_Response : DeviceResponse<GetInterfaceState_Response>
    {
        /// <summary>
        /// Defaults to NotReady, so a reply that is built but never parsed reads as NotReady.
        /// </summary>
        private InterfaceState interfaceState;

        public const byte Id = 9;

        /// <summary>
        /// default constructor
        /// </summary>
        public GetInterfaceState_Response()
        {
            interfaceState = InterfaceState.NotReady;
        }

        /// <summary>
        /// Takes the state as given, including values outside the enum's named members.
        /// </summary>
        public GetInterfaceState_Response(InterfaceState interfaceState )
        {
            this.interfaceState = interfaceState;
        }

        //############- nodes -################

        public InterfaceState InterfaceState
        {
            get { return this.interfaceState; }
            set { this.interfaceState = value; }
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
                return "GetInterfaceState";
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

        /// <summary>
        /// The single enum is the entire payload; this method writes no length or tag before it.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Written through CalrivoSerializeRoot so that the enum's wire width matches ReadEnum
                // on the other side.
                CalrivoSerializeRoot.WriteEnum<InterfaceState>(this.interfaceState, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion

        #region IDeviceParseable<GetInterfaceState_Response> Members

        /// <summary>
        /// Parsed becomes Complete only after the enum read returns. If the read fails, Parsed is
        /// set to Failed and the exception is rethrown.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
              // Reads the enum at the width CalrivoSerializeRoot uses. A value outside the defined
              // members is cast as it stands.
              this.interfaceState = (InterfaceState)CalrivoSerializeRoot.ReadEnum<InterfaceState>(reader);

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
