using Brimeto.Types.Devices;
using Brimeto.Types;
using System.ComponentModel;

namespace Brimeto.Core.Serial {
	/* *
	 * This event is sent to the XTR device when Serial data is received.
	 * FeatureSetId = MODULE_SERIAL(0017)
	 * FeatureId = INTERFACE_CLIENT(TX:EV) (101)
	 */
	[ClientEvent]
	internal class DataIn_Event : DeviceEventFromClient<DataIn_Event> {
		private TU8 _port;		/**< The output port. */
		private TU16 _sequenceNumber;		/**< The sequence number. */
		private TBlob _data;		/**< Serial data received. */

		/// <summary>
		/// Func_Id below returns this Id.
		/// </summary>
		public const byte Id = 0x65;

		public DataIn_Event()
			:
base() {
			_port = new TU8();
			_sequenceNumber = new TU16();
			_data = new TBlob();
		}

		public DataIn_Event(TU8 port
			, TU16 sequenceNumber
			, TBlob data)
			:
base() {
			_port = port;
			_sequenceNumber = sequenceNumber;
			_data = data;
		}
		#region Properties

		/**
		*The output port.
		&SupportedVersionMin 0,0,0,0
		**/
		public TU8 Port {
			get { return _port; }
			set { _port = value; }
		}

		/**
		*The sequence number.
		&SupportedVersionMin 0,0,0,0
		**/
		public TU16 SequenceNumber {
			get { return _sequenceNumber; }
			set { _sequenceNumber = value; }
		}

		/**
		*Serial data received.
		&SupportedVersionMin 0,0,0,0
		**/
		public TBlob Data {
			get { return _data; }
			set { _data = value; }
		}

		public override byte Func_Id {
			get { return Id; }
		}

		[DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}

		public override string Func_Name {
			get {
				return "DataIn";
			}
		}

		public override byte Func_InterfaceId {
			get { return 0x17; }
		}
		#endregion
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
				// Wire order is port, sequence number, then data; reordering these reads breaks
				// decoding.
				Globals.UnPack(reader, out _port);

				Globals.UnPack(reader, out _sequenceNumber);

				// The blob comes last, so it is the only field whose size varies.
				Globals.UnPack(reader, out _data);

				// If any read throws, the fields already read keep their new values and the status
				// becomes Failed.
				Parsed = ParsedStatus.Complete;
			}
			catch (System.Exception exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
#pragma warning restore RECS0022
		}

	} 


}
