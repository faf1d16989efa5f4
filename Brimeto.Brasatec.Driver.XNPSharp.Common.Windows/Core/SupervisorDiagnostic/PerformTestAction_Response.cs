/*
 * Carries the result of PerformTestAction as a single TU32 array under id 18 and interface 254.
 * ToBinaryStream writes it and ParseBinaryStream reads it back, setting Parsed to Complete or
 * Failed.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Response]
	internal class PerformTestAction_Response : DeviceResponse<PerformTestAction_Response>
	{
		/// <summary>
		/// This is empty by default. The class stores and serializes the values without
		/// interpreting them.
		/// </summary>
		private TArray<TU32> result;
		
		public const byte Id = 18;
		
		public PerformTestAction_Response()
		{
			result = new TArray<TU32>();
		}
		
		public PerformTestAction_Response(TArray<TU32> result)
		{
			this.result = result;
		}

		public TU32[] Result { get { return result; } set { result = value; } }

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
				this.result.ToBinaryStream(writer);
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
				// Any failure while unpacking sets Parsed to Failed and is rethrown, so callers
				// see both the status and the exception.
				Globals.UnPack(reader, out result);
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
