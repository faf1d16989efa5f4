/*
 * Builds the TraceSettings request, which carries a target device type and serial, a trace mask, a
 * trace channel and a TraceStream choice. The class is marked UsesMapping, and its DeviceType and
 * DeviceSerial properties carry Mapping names for client target values. ToBinaryStream writes the
 * five fields in a fixed order, using the shared enum helper for the stream. ParseBinaryStream
 * reads them back in the same order before marking the message Complete.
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
	/// TraceSettings_Request - Request for TraceSettings
	/// Set the tracing to traceStream and controlled by traceMask and traceChannel for all
	/// devices on the network or for just a specific device, deviceType or serial
	/// </summary>

	[Request]
	[UsesMapping]
	class TraceSettings_Request : DeviceRequest<TraceSettings_Request>
	{
		/* Parameters */
		private TU8 deviceType;
		private TU32 deviceSerial;
		private TU32 traceMask;
		private TU16 traceChannel;
		private TraceStream traceStream;
		public TraceSettings_Request()
		{
			deviceType = new TU8();
			deviceSerial = new TU32();
			traceMask = new TU32();
			traceChannel = new TU16();
			// The enum field starts at TraceStream.None. Every other field gets a fresh wrapper
			// instance, so a default-built request serializes without null fields.
			traceStream = TraceStream.None;
		}
		public TraceSettings_Request(TU8 deviceType, TU32 deviceSerial, TU32 traceMask, TU16 traceChannel, TraceStream traceStream )
		{
			this.deviceType = deviceType;
			this.deviceSerial = deviceSerial;
			this.traceMask = traceMask;
			this.traceChannel = traceChannel;
			this.traceStream = traceStream;
		}
		/* Message Id */
		public const byte Id = 7;

		/* Properties */
		[Mapping("MyClientTargetId")]
    public TU8 DeviceType
		{
			get { return deviceType; }
			set { deviceType = value; }
		}
		[Mapping("MyClientTargetSerial")]
    public TU32 DeviceSerial
		{
			get { return deviceSerial; }
			set { deviceSerial = value; }
		}
    public TU32 TraceMask
		{
			get { return traceMask; }
			set { traceMask = value; }
		}
    public TU16 TraceChannel
		{
			get { return traceChannel; }
			set { traceChannel = value; }
		}
    public TraceStream TraceStream
		{
			get { return traceStream; }
			set { traceStream = value; }
		}
		/* Message Info */
    [DefaultValue(false)]
    public override bool IsInternal{get {return false;}}
    public override byte Func_Id { get { return Id; } }
    public override string Func_Name{get {return "TraceSettings";}}
    public override byte Func_InterfaceId {get {return 255;}}
    public override TU16 DefaultTimeOut {get {return 3;}}

		/* Serialization */
    public override void ToBinaryStream(BinaryWriter writer)
    {
		  try
		  {
			  deviceType.ToBinaryStream(writer);
			  deviceSerial.ToBinaryStream(writer);
			  traceMask.ToBinaryStream(writer);
			  traceChannel.ToBinaryStream(writer);
			  // The enum is written through CalrivoSerializeRoot.WriteEnum rather than a wrapper's
			  // own ToBinaryStream. It comes last, matching the read order in ParseBinaryStream.
			  CalrivoSerializeRoot.WriteEnum<TraceStream>(traceStream, writer);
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
				// Fields are read in exactly the order ToBinaryStream writes them: type, serial,
				// mask, channel, stream. Reordering either side would shift every later field on
				// the wire.
				Globals.UnPack<TU8>( reader, out deviceType);
				Globals.UnPack<TU32>( reader, out deviceSerial);
				Globals.UnPack<TU32>( reader, out traceMask);
				Globals.UnPack<TU16>( reader, out traceChannel);
				// ReadEnum's result is cast back to TraceStream before it is stored.
				traceStream= (TraceStream)CalrivoSerializeRoot.ReadEnum<TraceStream>(reader);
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
