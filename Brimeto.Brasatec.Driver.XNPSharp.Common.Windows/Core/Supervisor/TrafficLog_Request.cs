/*
 * Carries the TrafficLog request. Its payload is a filter by device type, address and serial, a
 * flag for logging traces, a TraceStream target, a maximum length and an enable flag. The default
 * constructor fills each wrapper field with a new instance and sets the stream to
 * TraceStream.None. ToBinaryStream and ParseBinaryStream walk the seven fields in one shared
 * order, and Parsed records whether the read finished.
 */
using System;
using Brimeto.Core.SupervisorDiagnostic;
using Brimeto.Core.CommonTypes;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.ComponentModel;


namespace Brimeto.Core.Supervisor
{
	/// <summary>
	/// TrafficLog_Request - Request for TrafficLog
	/// Controls which messages are logged.
	/// Can specify which device and whether to capture traces with them
	/// can be set for all devices or specific one
	/// can be turned on or off
	/// </summary>

	[Request]
	class TrafficLog_Request : DeviceRequest<TrafficLog_Request>
	{
		/* Parameters */
		private TU8 filterDeviceType;
		private TU16 filterAddress;
		private TU32 filterSerial;
		private TBool traceLogged;
		private TraceStream trafficLogStream;
		private TU32 maxlength;
		private TBool enable;
		public TrafficLog_Request()
		{
			filterDeviceType = new TU8();
			filterAddress = new TU16();
			filterSerial = new TU32();
			traceLogged = new TBool();
			// TraceStream is an enum, so it gets a named default instead of a new wrapper
			// instance.
			trafficLogStream = TraceStream.None;
			maxlength = new TU32();
			enable = new TBool();
		}
		public TrafficLog_Request(TU8 filterDeviceType, TU16 filterAddress, TU32 filterSerial, TBool traceLogged, TraceStream trafficLogStream, TU32 maxlength, TBool enable )
		{
			this.filterDeviceType = filterDeviceType;
			this.filterAddress = filterAddress;
			this.filterSerial = filterSerial;
			this.traceLogged = traceLogged;
			this.trafficLogStream = trafficLogStream;
			this.maxlength = maxlength;
			this.enable = enable;
		}
		/* Message Id */
		public const byte Id = 12;

		/* Properties */
    public TU8 FilterDeviceType
		{
			get { return filterDeviceType; }
			set { filterDeviceType = value; }
		}
    public TU16 FilterAddress
		{
			get { return filterAddress; }
			set { filterAddress = value; }
		}
    public TU32 FilterSerial
		{
			get { return filterSerial; }
			set { filterSerial = value; }
		}
    public TBool TraceLogged
		{
			get { return traceLogged; }
			set { traceLogged = value; }
		}
    public TraceStream TrafficLogStream
		{
			get { return trafficLogStream; }
			set { trafficLogStream = value; }
		}
    public TU32 Maxlength
		{
			get { return maxlength; }
			set { maxlength = value; }
		}
    public TBool Enable
		{
			get { return enable; }
			set { enable = value; }
		}
		/* Message Info */
    [DefaultValue(false)]
    public override bool IsInternal{get {return false;}}
    public override byte Func_Id { get { return Id; } }
    public override string Func_Name{get {return "TrafficLog";}}
    public override byte Func_InterfaceId {get {return 255;}}
    public override TU16 DefaultTimeOut {get {return 3;}}

		/* Serialization */
    public override void ToBinaryStream(BinaryWriter writer)
    {
		  try
		  {
			  filterDeviceType.ToBinaryStream(writer);
			  filterAddress.ToBinaryStream(writer);
			  filterSerial.ToBinaryStream(writer);
			  traceLogged.ToBinaryStream(writer);
			  // The stream enum sits in the middle of the payload, between traceLogged and
			  // maxlength, and goes through CalrivoSerializeRoot.WriteEnum. Its encoded width
			  // decides where maxlength starts for the reader.
			  CalrivoSerializeRoot.WriteEnum<TraceStream>(trafficLogStream, writer);
			  maxlength.ToBinaryStream(writer);
			  enable.ToBinaryStream(writer);
		  }
		  catch (Exception)
			{
				throw;
			}
		}
    public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack<TU8>( reader, out filterDeviceType);
				Globals.UnPack<TU16>( reader, out filterAddress);
				Globals.UnPack<TU32>( reader, out filterSerial);
				Globals.UnPack<TBool>( reader, out traceLogged);
				// Read order mirrors the write order exactly: type, address, serial, traceLogged,
				// stream, maxlength, enable. Moving or dropping one field misaligns all later
				// ones.
				trafficLogStream= (TraceStream)CalrivoSerializeRoot.ReadEnum<TraceStream>(reader);
				Globals.UnPack<TU32>( reader, out maxlength);
				Globals.UnPack<TBool>( reader, out enable);
				// Complete is set only after all seven fields have been read. On a failure partway
				// through, the catch sets Failed and rethrows, and the fields already unpacked
				// keep their new values.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
        		throw;
			}
		}
	}
} // namespace 
