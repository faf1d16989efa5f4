using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System;

namespace Brimeto.Core.Supervisor {
/* *
	 * FeatureSetId = MODULE_SUPERVISOR(00FF)
	 * FeatureId = INTERFACE_INTERNAL(FF)
	 *
	 */
[Variable]
	internal class ChangeRadioRetryCount : VariableType {
		private TU32 fk;
		private TU32 fl;

		public const ushort VariableId = 0xff18;

		public ChangeRadioRetryCount()
			:
base() {
			// Defaults are 0 retries on the same radio and 3 after changing radio.
			fk = new TU32(0);
			fl = new TU32(3);
		}

		public ChangeRadioRetryCount(TU32 sameRadioRetryNumber
			, TU32 changeRadioRetryNumber)
			:
base() {
			fk = sameRadioRetryNumber;
			fl = changeRadioRetryNumber;
		}
		#region Properties

		public TU32 SameRadioRetryNumber {
			get { return fk; }
			set { fk = value; }
		}

		public TU32 ChangeRadioRetryNumber {
			get { return fl; }
			set { fl = value; }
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
			// Constant hash keeps hashing consistent with Equals while both counts stay mutable.
			return 0;
		}

		/**
		 * see Object.Equals()
		 */
		public override bool Equals(System.Object obj) {
			if (obj == null) {
				return false;
			}
			if (obj.GetType() != typeof(ChangeRadioRetryCount)) {
				return base.Equals(obj);
			}
			ChangeRadioRetryCount compareObj = (ChangeRadioRetryCount)obj;
			if (!this.fk.Equals(compareObj.fk)) return false;
			if (!this.fl.Equals(compareObj.fl)) return false;
			return true;
		}

		/**
		 * see Object.Equals()
		 */
		public static bool operator ==(ChangeRadioRetryCount a, ChangeRadioRetryCount b) {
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
		public static bool operator !=(ChangeRadioRetryCount a, ChangeRadioRetryCount b) {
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
				// Field order on the wire is same-radio count, then change-radio count;
				// ParseBinaryStream reads them in this order, so the two must change together.
				fk.ToBinaryStream(writer);

				fl.ToBinaryStream(writer);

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
				// Must mirror the write order in ToBinaryStream or the two counts swap.
				Globals.UnPack(reader, out fk);

				Globals.UnPack(reader, out fl);

				// Set only after both values are read; a short stream throws part way, leaving fk
				// updated and fl unchanged with the status Failed.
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
