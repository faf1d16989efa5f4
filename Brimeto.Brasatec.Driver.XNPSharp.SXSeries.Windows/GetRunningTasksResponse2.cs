/*
 * Response with id 33 on interface 14 whose payload is a TArray of TaskCommand. ToBinaryStream
 * delegates the whole array to TArray's own serializer, and ParseBinaryStream rebuilds the field
 * through Globals.UnPack. The Tasks property converts between the TArray and a plain TaskCommand
 * array.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages {
	[ResponseAttribute]
	class GetRunningTasksResponse2 : DeviceResponse<GetRunningTasksResponse2>
	{
		public const byte GetRunningTasksCode = 33;
		TArray<TaskCommand> mRunningTasks;
		#region ctor / dtor
		public GetRunningTasksResponse2()
		{
			mRunningTasks = new TArray<TaskCommand>();								
		}
		
		public GetRunningTasksResponse2(TArray<TaskCommand> imTasks) {
			mRunningTasks = imTasks;
		}
		#endregion
		public TaskCommand[] Tasks
		{
			get
			{				
				// Relies on the conversion operators defined on TArray, in this direction and in
				// the setter.
				return (TaskCommand[])mRunningTasks;
			}
			set
			{
				mRunningTasks = (TArray<TaskCommand>)value;
			}
		}
        [DefaultValue(false)]
        public override bool IsInternal { get {return false;} }
		public override byte Func_Id
		{
			get
			{
				return GetRunningTasksCode;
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
				return 14;
			}
		}
		
		public override TU16 DefaultTimeOut
		{
			get
			{
				return new TU16(0);
			}
		}
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				mRunningTasks.ToBinaryStream(writer);
			}
			catch(Exception)
			{
				throw;
			}
		}
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// UnPack assigns the field through its out parameter, replacing the array created
				// by the constructor; Parsed becomes Complete only after it returns.
				Globals.UnPack(reader, out mRunningTasks);
				Parsed = ParsedStatus.Complete;
			}
			catch(Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
