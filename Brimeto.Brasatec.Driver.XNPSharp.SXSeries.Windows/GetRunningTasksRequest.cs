/*
 * Issues command 17, whose reply GetRunningTasksResponse holds a task list. The request itself has
 * no fields, so both serialization methods do no stream work.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class GetRunningTasksRequest : DeviceRequest<GetRunningTasksRequest>
    {
        public const byte CommandCode = 17;

        public GetRunningTasksRequest() :
            base()
        {
        }

        /// <summary>
        /// DefaultValue is only descriptive metadata; callers see the getter's constant.
        /// </summary>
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
                return CommandCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "GetRunningTasks";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 48;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16) (ushort) 0;
            }
        }

        /// <summary>
        /// Empty payload: no bytes are written.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Completes without touching the reader.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
