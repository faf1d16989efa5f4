using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System;

namespace Brimeto.Core.Supervisor {
/* *
	 * Sends a command to the XTR device to cause all messages from this client to be consumed with or without sending
	 * an ACK response.
	 * FeatureSetId = MODULE_SUPERVISOR(00FF)
	 * FeatureId = INTERFACE_INTERNAL(FF)
	 *
	 */
[Variable]
	internal class FakeOptions : VariableType {
		private TBool _enabled;		/**< True means that any command sent TO the device that requires an ACK to be sent back will be consumed without returning an ACK. */

		public const ushort VariableId = 0xff17;

		public FakeOptions()
			:
base() {
			// Defaults to true, so a parameterless instance asks the device to swallow ACKs rather
			// than send them.
			_enabled = new TBool(true);
		}

		public FakeOptions(TBool enabled)
			:
base() {
			_enabled = enabled;
		}
		#region Properties

		/**
		*True means that any command sent TO the device that requires an ACK to be sent back will be consumed without returning an ACK.
		&SupportedVersionMin 0,0,0,0
		**/
		public TBool Enabled {
			get { return _enabled; }
			set { _enabled = value; }
		}

		public override ushort Variable_Id {
			get { return VariableId; }
		}

		public override ushort Category {
			get { return 0x20; }
		}

		public override byte Func_InterfaceId {
			get { return 0xff; }
		}
		#endregion
		/**
		 * see Object.GetHashCode()
		 */
		public override int GetHashCode() {
			// Every instance hashes to 0, so hash-based collections keep working after the mutable
			// field changes, at the cost of putting all entries in one bucket.
			return 0;
		}

		/**
		 * see Object.Equals()
		 */
		public override bool Equals(System.Object obj) {
			if (obj == null) {
				return false;
			}
			// Objects of any other type, subclasses included, fall back to the base comparison
			// instead of the field check.
			if (obj.GetType() != typeof(FakeOptions)) {
				return base.Equals(obj);
			}
			FakeOptions compareObj = (FakeOptions)obj;
			if (!this._enabled.Equals(compareObj._enabled)) return false;
			return true;
		}

		/**
		 * see Object.Equals()
		 */
		public static bool operator ==(FakeOptions a, FakeOptions b) {
			if (System.Object.ReferenceEquals(a, b)) {
				return true;
			}
			//If either is null only compare for object equality
			if ((((object)a == null) || ((object)b == null))) {
				// Reached only when exactly one side is null, so this always yields false; casting
				// to object avoids recursing into this operator.
				return (object)a == (object)b;
			}
			return a.Equals(b);
		}

		/**
		 * see Object.Equals()
		 */
		public static bool operator !=(FakeOptions a, FakeOptions b) {
			return !(a == b);
		}

		/**
		 * Marshall the structure data pack
		 *
		 * @param writer The target stream writer for the data
		 * @throws IOException
		 */
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
#pragma warning disable RECS0022
			try {
				// The wire payload is this single boolean; the byte count depends on how TBool
				// writes itself.
				_enabled.ToBinaryStream(writer);

			}
			catch (Exception exception) {
				throw;
			}
#pragma warning restore RECS0022
		}

		/**
		 * UnMarshall the data pack into the objec structure
		 *
		 * @param reader The source stream data.
		 * @param count The number of expected bytes in the stream.
		 * @throws IOException
		 * @throws BRASATECException
		 */
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
#pragma warning disable RECS0022
			try {
				Globals.UnPack(reader, out _enabled);

				// Marked complete only after the read succeeds; a throw leaves the status Failed
				// and rethrows the original exception.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
#pragma warning restore RECS0022
		}

	} 


}
