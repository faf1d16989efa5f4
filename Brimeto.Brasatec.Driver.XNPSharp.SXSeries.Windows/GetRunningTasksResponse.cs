/*
 * Wraps the command 17 reply, a single TArray of TaskCommand entries. ParseBinaryStream unpacks
 * the whole array from the reader, and ToBinaryStream hands writing to the array itself. The Tasks
 * property converts between the TArray field and a plain TaskCommand array.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Response]
    internal class GetRunningTasksResponse : DeviceResponse<GetRunningTasksResponse>
    {
        /// <summary>
        /// Starts as a new TArray, so Tasks and ToBinaryStream have an object to work on before any
        /// parse.
        /// </summary>
        private TArray<TaskCommand> m_RunningTasks = new TArray<TaskCommand>();
        public const byte CommandCode = 17;

        public GetRunningTasksResponse() :
            base()
        {
        }

        /// <summary>
        /// Stores the given array as the reply's task list.
        /// </summary>
        public GetRunningTasksResponse(TArray<TaskCommand> imTasks)
        {
            this.m_RunningTasks = imTasks;
        }

        /// <summary>
        /// Both accessors go through TArray's explicit conversions to and from TaskCommand[].
        /// Whether the result shares storage with the field depends on those conversions.
        /// </summary>
        public TaskCommand[] Tasks
        {
            get
            {
                return (TaskCommand[])this.m_RunningTasks;
            }
            set
            {
                this.m_RunningTasks = (TArray<TaskCommand>) value;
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

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The array writes its own encoding, and this response adds nothing before or
                // after it.
                this.m_RunningTasks.ToBinaryStream(writer);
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
                // UnPack sets the field through its out parameter. On failure Parsed is set to
                // Failed and the exception is rethrown.
                Globals.UnPack<TArray<TaskCommand>>(reader, out this.m_RunningTasks);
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
