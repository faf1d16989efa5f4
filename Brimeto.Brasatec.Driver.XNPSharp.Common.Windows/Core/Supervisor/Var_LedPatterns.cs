using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System;

namespace Brimeto.Core.Supervisor {
[Variable]
	internal class Var_LedPatterns : VariableType {
		/// <summary>
		/// The 16-entry limit in this field's doc is not checked here; callers have to trim the
		/// array before sending.
		/// </summary>
		private TArray<LedPatternPair> _patterns;		/**< Array containing status LED names and the LED color that represents the state. The maximum size of this array cannot be larger than 16 to ensure backwards compatibility with devices with smaller capacity. If a device has more than 16 LED indicators, there will be a subset of LED indicator names that are left out of reporting. */

		public const ushort VariableId = 0xff19;

		public Var_LedPatterns()
			:
base() {
			// Starts empty, so a default instance writes an empty array.
			_patterns = new TArray<LedPatternPair>();
		}

		public Var_LedPatterns(TArray<LedPatternPair> patterns)
			:
base() {
			_patterns = patterns;
		}
		#region Properties

		/**
		*Array containing status LED names and the LED color that represents the state. The maximum size of this array cannot be larger than 16 to ensure backwards compatibility with devices with smaller capacity. If a device has more than 16 LED indicators, there will be a subset of LED indicator names that are left out of reporting.
		&SupportedVersionMin 0,0,0,0
		**/
		public LedPatternPair[] Patterns {
			// Each get or set goes through the TArray conversion operators; whether that copies
			// the elements depends on TArray.
			get { return (LedPatternPair[])_patterns; }
			set { _patterns = (TArray<LedPatternPair>)value; }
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
			// Returns 0 for every instance so hashing stays consistent with Equals while the
			// pattern array can be replaced.
			return 0;
		}

		/**
		 * see Object.Equals()
		 */
		public override bool Equals(System.Object obj) {
			if (obj == null) {
				return false;
			}
			if (obj.GetType() != typeof(Var_LedPatterns)) {
				return base.Equals(obj);
			}
			Var_LedPatterns compareObj = (Var_LedPatterns)obj;
			// Equality is delegated to TArray.Equals; element-wise comparison depends on that
			// type.
			if (!this._patterns.Equals(compareObj._patterns)) return false;
			return true;
		}

		/**
		 * see Object.Equals()
		 */
		public static bool operator ==(Var_LedPatterns a, Var_LedPatterns b) {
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
		public static bool operator !=(Var_LedPatterns a, Var_LedPatterns b) {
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
				// The array writes its own framing, so no separate length is written here.
				_patterns.ToBinaryStream(writer);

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
				// The count argument is not used; the array's own encoding decides how many bytes
				// are read.
				Globals.UnPack(reader, out _patterns);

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
