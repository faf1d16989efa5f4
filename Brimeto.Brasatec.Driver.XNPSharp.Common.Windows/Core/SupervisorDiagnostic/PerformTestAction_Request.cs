/*
 * Sends a PerformTestAction request, function 18 on interface 254, made of a test action followed
 * by a list of TU32 parameters. ToBinaryStream writes the action enum and then the array, and
 * ParseBinaryStream reads them in the same order. Reordering either method breaks the format.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.SupervisorDiagnostic;
using Brimeto.Core;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Request]
	internal class PerformTestAction_Request : DeviceRequest<PerformTestAction_Request>
	{
		private TestAction action;
		private TArray<TU32> paramters;
		
		public const byte Id = 18;
		
		public PerformTestAction_Request()
		{
			// A default request carries TestAction.None and no parameters.
			action = TestAction.None;
			paramters = new TArray<TU32>();
		}
		
		public PerformTestAction_Request(TestAction action, TArray<TU32> paramters)
		{
			this.action = action;
			this.paramters = paramters;
		}

		public TestAction Action { get { return action; } set { action = value; } }
		public TU32[] Paramters { get { return paramters; } set { paramters = value; } }

		[DefaultValue(false)]
		public override bool IsInternal { get { return false; } }


		public override byte Func_Id { get { return Id; } }

		public override string Func_Name { get { return "PerformTestAction"; } }

		public override byte Func_InterfaceId { get { return 254; } }

		public override TU16 DefaultTimeOut { get { return 0; } }

				
		public override void ToBinaryStream(BinaryWriter writer)
		{ 
			try
			{
				// The action is written before the parameters, and ParseBinaryStream depends on
				// this order.
				CalrivoSerializeRoot.WriteEnum<TestAction>(this.action, writer);
				this.paramters.ToBinaryStream(writer);
			} 
			catch (Exception ) 
			{ 
				throw; 
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try 
			{
				action = (TestAction)CalrivoSerializeRoot.ReadEnum<TestAction>(reader);
				// If reading the action throws, this line is never reached and the parameter array
				// keeps its previous value.
				Globals.UnPack(reader, out paramters);
				this.Parsed = ParsedStatus.Complete;
			} 
			catch (Exception ) 
			{ 
				Parsed = ParsedStatus.Failed;
				throw; 
			}
		}

	}
	
}
