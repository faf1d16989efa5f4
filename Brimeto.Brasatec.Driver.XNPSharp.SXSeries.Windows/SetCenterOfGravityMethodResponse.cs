/*
 * The reply to function 0x07 on interface 0x05, which carries no payload: nothing is written, and
 * parsing reads no bytes and only marks the message Complete. Its identity rests entirely on
 * Func_Id, Func_InterfaceId and Func_Name, which match SetCenterOfGravityMethodRequest.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using DeviceMessages;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Response]
    class SetCenterOfGravityMethodResponse : DeviceResponse<SetCenterOfGravityMethodResponse>
    {
        public SetCenterOfGravityMethodResponse() { }

        #region CalrivoSerializable Overrides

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
                return 0x07;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetCenterOfGravityMethod";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x05;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 0;
            }
        }

        /// <summary>
        /// The reply has no body, so nothing is written.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// No bytes are consumed from reader and count is not used; the message counts as parsed as
        /// soon as it arrives.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion

        #region Fields

        public const byte FuncIdValue = 0x07;

        #endregion 
    }
}
