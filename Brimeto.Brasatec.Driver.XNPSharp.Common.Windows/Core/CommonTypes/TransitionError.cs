/*
 * Describes a failed state change as a [Data] device value: an error info string plus the from
 * state and to state as bytes. ToBinaryStream writes error info, from state and to state in that
 * order. ParseBinaryStream reads them back in the same order through Globals.UnPack and sets
 * Parsed to Complete or Failed. Equality is field by field, and == and != handle null before they
 * call Equals.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Brasatec.Driver.XNPCommon;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.Supervisor;
using Brimeto.Core.SupervisorDiagnostic;
using Brimeto.Core.WirelessNetworking;
using Brimeto.Core.OneWireManagement;

namespace Brimeto.Core.CommonTypes
{
	[Data]
	internal class TransitionError : DeviceValueType
	{
		public TransitionError()
		{
			// Each field starts as a new wrapper object, so Equals and ToBinaryStream have a
			// non-null field to call on.
			errorInfo = new TStringA();
			fromState = new TU8();
			toState = new TU8();
		}
		public TransitionError(TStringA errorInfo ,TU8 fromState ,TU8 toState )
		{
			this.errorInfo = errorInfo;
			this.fromState = fromState;
			this.toState = toState;
		}
		public TStringA ErrorInfo 
		{
			get { return  errorInfo; } 
			set { errorInfo = value; } 
		}
		public TU8 FromState 
		{
			get { return  fromState; } 
			set { fromState = value; } 
		}
		public TU8 ToState 
		{
			get { return  toState; } 
			set { toState = value; } 
		}
		new 
		public const ushort TypeId = 67;
		public override ushort Type_Id
		{
			get { return TypeId; }
		}
		public override int GetHashCode()
		{
			// Every instance hashes to 0, so the hash agrees with Equals whatever the field
			// values.
			return unchecked(0);
		}
		public override bool Equals(object obj)
		{
			if(obj == null)
				return false;
			// Objects of any other runtime type, subclasses included, are judged by the base
			// class's Equals.
			if(!(obj.GetType() == typeof(TransitionError)))
				return base.Equals(obj);
			TransitionError rhs = (TransitionError)obj;
			if(!(errorInfo.Equals(rhs.errorInfo)))
				return false;
			if(!(fromState.Equals(rhs.fromState)))
				return false;
			if(!(toState.Equals(rhs.toState)))
				return false;
			return true;
		}
		public static bool operator==(TransitionError a, TransitionError b)
		{
			if(((object)a == null) || ((object)b == null))
				return (object)a == (object)b;
			return a.Equals(b);
		}
		public static bool operator!=(TransitionError a, TransitionError b)
		{
			return !(a == b);
		}
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try 
			{
				// The string comes first, ahead of the two state bytes, and ParseBinaryStream must
				// read them in this same order.
				errorInfo.ToBinaryStream(writer);
				fromState.ToBinaryStream(writer);
				toState.ToBinaryStream(writer);
			}
			catch (System.Exception)
			{
				throw;
			}
		}
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack(reader, out errorInfo);
				Globals.UnPack(reader, out fromState);
				Globals.UnPack(reader, out toState);
				Parsed = ParsedStatus.Complete;
			}
			catch (System.Exception)
			{
				// Fields read before the failure keep their new values; the exception is rethrown
				// after Parsed is marked Failed.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	
		private TStringA errorInfo;
		private TU8 fromState;
		private TU8 toState;
	}
} // namespace Brimeto.Core.CommonTypes
