/*
 * Combines a task handle with a one-byte command handle as a device data value. The task handle is
 * an enum and is serialised through CalrivoSerializeRoot's WriteEnum and ReadEnum, while the
 * command handle uses its own ToBinaryStream and Globals.UnPack. The handle comes first on the
 * wire in both directions, and equality requires both fields to match.
 */
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Data]
	internal class TaskCommand : DeviceValueType
	{
		private TaskHandle taskId;

		private TU8 commandHandle;

		public const ushort TaskCommandTypeId = 3597;

		public TaskCommand()
		{
			// Defaults to the enum value whose underlying number is 0, whether or not TaskHandle
			// names such a member.
			taskId = (TaskHandle)0u;
			commandHandle = new TU8();
		}

		public TaskCommand(TaskHandle taskId, TU8 commandHandle)
		{
			this.taskId = taskId;
			this.commandHandle = commandHandle;
		}

		public TaskHandle TaskId
		{
			get
			{
				return taskId;
			}
			set
			{
				taskId = value;
			}
		}

		public TU8 CommandHandle
		{
			get
			{
				return commandHandle;
			}
			set
			{
				commandHandle = value;
			}
		}

		/// <summary>
		/// Same value as TaskCommandTypeId; the two literals have to change together.
		/// </summary>
		public override ushort Type_Id => 3597;

		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}
			if (obj.GetType() == typeof(TaskCommand))
			{
				TaskCommand other = (TaskCommand)obj;
				if (taskId.Equals(other.taskId))
				{
					if (commandHandle.Equals(other.commandHandle))
					{
						return true;
					}
					return false;
				}
				return false;
			}
			return base.Equals(obj);
		}

		public static bool operator ==(TaskCommand a, TaskCommand b)
		{
			if ((object)a != null)
			{
				return a.Equals(b);
			}
			if ((object)b == null)
			{
				return true;
			}
			return false;
		}

		public static bool operator !=(TaskCommand a, TaskCommand b)
		{
			return !(a == b);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The enum goes through the generic enum writer, so its encoded width is decided
				// there and not in this class.
				CalrivoSerializeRoot.WriteEnum<TaskHandle>(taskId, writer);
				commandHandle.ToBinaryStream(writer);
			}
			catch
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// ReadEnum's result is cast back to TaskHandle; it must consume exactly what
				// WriteEnum produced, or the command byte that follows will not line up.
				taskId = (TaskHandle)CalrivoSerializeRoot.ReadEnum<TaskHandle>(reader);
				Globals.UnPack(reader, out commandHandle);
				base.Parsed = ParsedStatus.Complete;
			}
			catch
			{
				// Failed is set before rethrowing, so the parse state reflects the interrupted
				// read.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
