using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.Supervisor {
[Variable]
	internal class HardwareWarranty : VariableType {
		/// <summary>
		/// A zero time means no warranty, so expiry checks must treat zero as a separate case, not
		/// as a past date.
		/// </summary>
		private TSyncTime _warrantyDate;		/**< UTC time when hardware warrenty expires. If zero, then there is no warrenty. */

		public const ushort VariableId = 0xff1c;

		public HardwareWarranty()
			:
base() {
			// Defaults to a new TSyncTime when no date is given.
			_warrantyDate = new TSyncTime();
		}

		public HardwareWarranty(TSyncTime warrantyDate)
			:
base() {
			_warrantyDate = warrantyDate;
		}
		#region Properties

		/**
		*UTC time when hardware warrenty expires. If zero, then there is no warrenty.
		&SupportedVersionMin 0,0,0,0
		**/
		public TSyncTime WarrantyDate {
			get { return _warrantyDate; }
			set { _warrantyDate = value; }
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
			// Constant hash keeps hashing consistent with Equals while WarrantyDate is mutable.
			return 0;
		}

		/**
		 * see Object.Equals()
		 */
		public override bool Equals(System.Object obj) {
			if (obj == null) {
				return false;
			}
			if (obj.GetType() != typeof(HardwareWarranty)) {
				return base.Equals(obj);
			}
			HardwareWarranty compareObj = (HardwareWarranty)obj;
			// Equality compares only the warranty time.
			if (!this._warrantyDate.Equals(compareObj._warrantyDate)) return false;
			return true;
		}

		/**
		 * see Object.Equals()
		 */
		public static bool operator ==(HardwareWarranty a, HardwareWarranty b) {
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
		public static bool operator !=(HardwareWarranty a, HardwareWarranty b) {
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
				// The same single-TSyncTime layout as MaintenanceNextService; only the variable id
				// 0xff1c differs.
				_warrantyDate.ToBinaryStream(writer);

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
				// On failure the status is Failed and the exception propagates unchanged.
				Globals.UnPack(reader, out _warrantyDate);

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
