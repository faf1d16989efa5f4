/*
 * Builds the UnregisterClientFromDevice request, whose payload is a device actor type (TU8)
 * followed by a device address (TU16). The class is marked UsesMapping, and the address property
 * carries the Mapping name MyClientSerial. ToBinaryStream writes the two fields in that order, and
 * ParseBinaryStream reads them back in the same order. Parsed is then set to Complete or, on any
 * exception, to Failed before the exception is rethrown.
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
	/// UnregisterClientFromDevice_Request - Request for UnregisterClientFromDevice
	/// Unregister this client from every device that it asked for traffic log
	/// or connection status notifications from
	/// </summary>

	[Request]
	[UsesMapping]
	class UnregisterClientFromDevice_Request : DeviceRequest<UnregisterClientFromDevice_Request>
	{
		/* Parameters */
		private TU8 deviceActorType;
		private TU16 deviceAddress;
		public UnregisterClientFromDevice_Request()
		{
			deviceActorType = new TU8();
			// New wrapper instances give a default-built request both fields to write.
			deviceAddress = new TU16();
		}
		public UnregisterClientFromDevice_Request(TU8 deviceActorType, TU16 deviceAddress )
		{
			this.deviceActorType = deviceActorType;
			this.deviceAddress = deviceAddress;
		}
		/* Message Id */
		public const byte Id = 6;

		/* Properties */
    public TU8 DeviceActorType
    {
      get { return deviceActorType; }
      set { deviceActorType = value; }
    }
    [Mapping("MyClientSerial")]
    public TU16 DeviceAddress
		{
			get { return deviceAddress; }
			set { deviceAddress = value; }
		}
		/* Message Info */
    [DefaultValue(false)]
    public override bool IsInternal{get {return false;}}
    public override byte Func_Id { get { return Id; } }
    public override string Func_Name{get {return "UnregisterClientFromDevice";}}
    public override byte Func_InterfaceId {get {return 255;}}
    /// <summary>
    /// This request uses a default timeout of 4, where the other request types in these files use
    /// 3. Its matching response also uses 4.
    /// </summary>
    public override TU16 DefaultTimeOut {get {return 4;}}

		/* Serialization */
    public override void ToBinaryStream(BinaryWriter writer)
    {
		  try
		  {
			  deviceActorType.ToBinaryStream(writer);
			  deviceAddress.ToBinaryStream(writer);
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
				// The TU8 must be read before the TU16, matching ToBinaryStream. Swapping them
				// would misread both fields.
				Globals.UnPack<TU8>( reader, out deviceActorType);
				Globals.UnPack<TU16>( reader, out deviceAddress);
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
