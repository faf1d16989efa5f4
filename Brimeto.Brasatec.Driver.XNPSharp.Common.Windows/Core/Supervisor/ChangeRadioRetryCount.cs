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
		private TU32 _sameRadioRetryNumber;
		private TU32 _changeRadioRetryNumber;

		public const ushort VariableId = 0xff18;

		public ChangeRadioRetryCount()
			:
base() {
			// Defaults are 0 retries on the same radio and 3 after changing radio.
			_sameRadioRetryNumber = new TU32(0);
			_changeRadioRetryNumber = new TU32(3);
		}

		public ChangeRadioRetryCount(TU32 sameRadioRetryNumber
			, TU32 changeRadioRetryNumber)
			:
base() {
			_sameRadioRetryNumber = sameRadioRetryNumber;
			_changeRadioRetryNumber = changeRadioRetryNumber;
		}
		#region Properties

		public TU32 SameRadioRetryNumber {
			get { return _sameRadioRetryNumber; }
			set { _sameRadioRetryNumber = value; }
		}

		public TU32 ChangeRadioRetryNumber {
			get { return _changeRadioRetryNumber; }
			set { _changeRadioRetryNumber = value; }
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
			if (!this._sameRadioRetryNumber.Equals(compareObj._sameRadioRetryNumber)) return false;
			if (!this._changeRadioRetryNumber.Equals(compareObj._changeRadioRetryNumber)) return false;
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
				_sameRadioRetryNumber.ToBinaryStream(writer);

				_changeRadioRetryNumber.ToBinaryStream(writer);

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
				Globals.UnPack(reader, out _sameRadioRetryNumber);

				Globals.UnPack(reader, out _changeRadioRetryNumber);

				// Set only after both values are read; a short stream throws part way, leaving _sameRadioRetryNumber
				// updated and _changeRadioRetryNumber unchanged with the status Failed.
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
