/*
 * An empty-bodied reply to function 0x06 on interface 0x05: writing it produces nothing, and
 * parsing reads nothing and only sets Parsed to Complete. Func_Id, Func_InterfaceId and Func_Name
 * mirror SetFalseTargetRejectionRequest so that the two can be matched.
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
    class SetFalseTargetRejectionResponse : DeviceResponse<SetFalseTargetRejectionResponse>
    {
        public SetFalseTargetRejectionResponse() { }

        #region CalrivoSerializable Overrides

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// This is kept equal to FuncIdValue and to the request's Func_Id.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return 0x06;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetFalseTargetRejection";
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
        /// No body is sent for this reply.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Neither reader nor count is used; the reply's arrival alone marks it Complete.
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

        public const byte FuncIdValue = 0x06;

        #endregion 
    }
}
