using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System;

namespace Brimeto.Core.Supervisor {
[Variable]
	internal class FirmwareIntegrityHash : VariableType {
		/// <summary>
		/// One 32-bit value; ToBinaryStream and ParseBinaryStream handle only this field.
		/// </summary>
		private TU32 _hashValue;		/**< The hash value of all the installed firmware for the GNSS receiver. */

		public const ushort VariableId = 0xff1d;

		public FirmwareIntegrityHash()
			:
base() {
			// Created with no argument, so the starting value is whatever TU32 chooses.
			_hashValue = new TU32();
		}

		public FirmwareIntegrityHash(TU32 hashValue)
			:
base() {
			_hashValue = hashValue;
		}
		#region Properties

		/**
		*The hash value of all the installed firmware for the GNSS receiver.
		&SupportedVersionMin 0,0,0,0
		**/
		public TU32 HashValue {
			get { return _hashValue; }
			set { _hashValue = value; }
		}

		public override ushort Variable_Id {
			get { return VariableId; }
		}

		public override ushort Category {
			get { return 0x02; }
		}

		public override byte Func_InterfaceId {
			get { return 0xff; }
		}
		#endregion
		/**
		 * see Object.GetHashCode()
		 */
		public override int GetHashCode() {
			// Every instance hashes to 0 so HashValue can change without breaking hash-based
			// lookups.
			return 0;
		}

		/**
		 * see Object.Equals()
		 */
		public override bool Equals(System.Object obj) {
			if (obj == null) {
				return false;
			}
			if (obj.GetType() != typeof(FirmwareIntegrityHash)) {
				return base.Equals(obj);
			}
			FirmwareIntegrityHash compareObj = (FirmwareIntegrityHash)obj;
			// Two instances are equal only when their 32-bit values match.
			if (!this._hashValue.Equals(compareObj._hashValue)) return false;
			return true;
		}

		/**
		 * see Object.Equals()
		 */
		public static bool operator ==(FirmwareIntegrityHash a, FirmwareIntegrityHash b) {
			if (System.Object.ReferenceEquals(a, b)) {
				return true;
			}
			//If either is null only compare for object equality
			if ((((object)a == null) || ((object)b == null))) {
				return (object)a == (object)b;
			}
			return a.Equals(b);
		}

		/**
		 * see Object.Equals()
		 */
		public static bool operator !=(FirmwareIntegrityHash a, FirmwareIntegrityHash b) {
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
				// Writes only the 32-bit value with no framing.
				_hashValue.ToBinaryStream(writer);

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
				// Reads one TU32; count is ignored.
				Globals.UnPack(reader, out _hashValue);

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
