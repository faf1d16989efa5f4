using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.Supervisor {
/* *
	 * Identifies the lowest firmware version allowed to be installed on the device.
	 * This version information is useful to determine how much space the device might have to use for other purposes.
	 * On a board level device, for similar SKUs, this information might be the same. On module level devices,
	 * for similar SKUs from different vendors, this might vary depending on the actual implementation.
	 * They are outside the scope of this communications spec, therefor they cannot be enforced. The information is still
	 * useful for controlling loads on the memory storage subsystems.
	 *
	 * FeatureSetId = MODULE_SUPERVISOR(00FF)
	 * FeatureId = INTERFACE_INTERNAL(FF).
	 */
[Variable]
	internal class LowestAllowedFwVersion : VariableType {
		/// <summary>
		/// Protocol variable 0xff1a in category 0x02 on interface 0xff; the value is a single
		/// PackageVersion.
		/// </summary>
		private PackageVersion _current;		/**< The minimum software version allowed to load onto this GNSS board. This is an identifier used for determining regression issues in firmware. */

		public const ushort VariableId = 0xff1a;

		public LowestAllowedFwVersion()
			:
base() {
			// A freshly constructed PackageVersion is the default, so an unset instance still
			// serializes a full version.
			_current = new PackageVersion();
		}

		public LowestAllowedFwVersion(PackageVersion current)
			:
base() {
			// The parameter is named current but sets the lowest allowed version; the reference is
			// stored as given.
			_current = current;
		}
		#region Properties

		/**
		*The minimum software version allowed to load onto this GNSS board. This is an identifier used for determining regression issues in firmware.
		&SupportedVersionMin 0,0,0,0
		**/
		public PackageVersion Current {
			get { return _current; }
			set { _current = value; }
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
			// A constant hash stays consistent with Equals even if Current is reassigned while
			// stored in a hash set.
			return 0;
		}

		/**
		 * see Object.Equals()
		 */
		public override bool Equals(System.Object obj) {
			if (obj == null) {
				return false;
			}
			if (obj.GetType() != typeof(LowestAllowedFwVersion)) {
				return base.Equals(obj);
			}
			LowestAllowedFwVersion compareObj = (LowestAllowedFwVersion)obj;
			// Equality rests entirely on PackageVersion.Equals.
			if (!this._current.Equals(compareObj._current)) return false;
			return true;
		}

		/**
		 * see Object.Equals()
		 */
		public static bool operator ==(LowestAllowedFwVersion a, LowestAllowedFwVersion b) {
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
		public static bool operator !=(LowestAllowedFwVersion a, LowestAllowedFwVersion b) {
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
				// The byte layout is whatever PackageVersion writes; this class adds no header or
				// length.
				_current.ToBinaryStream(writer);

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
				// Reads exactly one PackageVersion; the count argument is ignored, so trailing
				// bytes are left in the reader.
				Globals.UnPack(reader, out _current);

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
