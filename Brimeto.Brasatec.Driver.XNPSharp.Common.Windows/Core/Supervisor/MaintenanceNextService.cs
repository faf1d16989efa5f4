using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.Supervisor {
[Variable]
	internal class MaintenanceNextService : VariableType {
		/// <summary>
		/// A zero time means no service is scheduled, so zero must not be treated as a real date.
		/// </summary>
		private TSyncTime _nextServiceDate;		/**< UTC time when maintenance service is scheduled. If zero, then no next service is scheduled. */

		public const ushort VariableId = 0xff1b;

		public MaintenanceNextService()
			:
base() {
			// The default TSyncTime is what gets sent when no date is supplied.
			_nextServiceDate = new TSyncTime();
		}

		public MaintenanceNextService(TSyncTime nextServiceDate)
			:
base() {
			_nextServiceDate = nextServiceDate;
		}
		#region Properties

		/**
		*UTC time when maintenance service is scheduled. If zero, then no next service is scheduled.
		&SupportedVersionMin 0,0,0,0
		**/
		public TSyncTime NextServiceDate {
			get { return _nextServiceDate; }
			set { _nextServiceDate = value; }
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
			// Fixed hash so the mutable date never moves an instance inside a hash set.
			return 0;
		}

		/**
		 * see Object.Equals()
		 */
		public override bool Equals(System.Object obj) {
			if (obj == null) {
				return false;
			}
			if (obj.GetType() != typeof(MaintenanceNextService)) {
				return base.Equals(obj);
			}
			MaintenanceNextService compareObj = (MaintenanceNextService)obj;
			// Two instances match when their TSyncTime values are equal.
			if (!this._nextServiceDate.Equals(compareObj._nextServiceDate)) return false;
			return true;
		}

		/**
		 * see Object.Equals()
		 */
		public static bool operator ==(MaintenanceNextService a, MaintenanceNextService b) {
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
		public static bool operator !=(MaintenanceNextService a, MaintenanceNextService b) {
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
				// The payload is just the time value in TSyncTime's own encoding.
				_nextServiceDate.ToBinaryStream(writer);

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
				// The count argument is unused; TSyncTime decides how many bytes are read.
				Globals.UnPack(reader, out _nextServiceDate);

				// Only reached when the read did not throw.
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
