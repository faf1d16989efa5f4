#pragma warning disable 1591

namespace Brimeto.Core.CommonTypes
{
	using System;
	using System.IO;
	using Brimeto.Types;
	using Brimeto.Types.Devices;

	/// <summary>
	/// Message type 70: one mounted hardware part, holding enabled flag, name, part number,
	/// capability id, interface and serial number.
	/// </summary>
	[global::Brimeto.Types.Data()]
	internal class MountedHw : DeviceValueType
	{
		/// <summary>
		/// Type_Id returns this constant, so changing it changes how the message is tagged.
		/// </summary>
		public const UInt16 TypeId = 70;
		
		/// <summary>
		/// This flag informs the other daemons within this microprocessors whether or not the hardware component referred to by this attribute is enabled. 
		/// This status is controlled using the Supervisor::SetDeviceState request and is changed by a Supervisor::DeviceInitializedEvent. 
		/// If this value is false, the device has no active registered device handlers and the device will not be initialized during boot.
		/// </summary>
		private TBool m_Enabled;
		private TStringA m_Name;
		private TU32 m_PartNumber;
		private TU16 m_CapabilityId;
		private TU8 m_HardwareInterface;
		/// <summary>
		/// Zero here means the device has no serial number, so zero alone does not tell two parts
		/// apart.
		/// </summary>
		private TU32 m_SerialNumber;

		public MountedHw()
		{
			m_Enabled = new TBool();
			m_Name = new TStringA();
			m_PartNumber = new TU32();
			m_CapabilityId = new TU16();
			m_HardwareInterface = new TU8();
			m_SerialNumber = new TU32();
		}
		
		public MountedHw(TBool enabled, TStringA name, TU32 partNumber, TU16 capabilityId, TU8 hardwareInterface, TU32 serialNumber)
		{
			m_Enabled = enabled;
			m_Name = name;
			m_PartNumber = partNumber;
			m_CapabilityId = capabilityId;
			m_HardwareInterface = hardwareInterface;
			m_SerialNumber = serialNumber;
		}
		
		#region Attribute

		/// <summary>
		/// This flag informs the other daemons within this microprocessors whether or not the hardware component referred to by this attribute is enabled. 
		/// This status is controlled using the Supervisor::SetDeviceState request and is changed by a Supervisor::DeviceInitializedEvent. 
		/// If this value is false, the device has no active registered device handlers and the device will not be initialized during boot.
		/// </summary>
		public TBool Enabled
		{
			get
			{
				return m_Enabled;
			}
			set
			{
				m_Enabled = value;
			}
		}
		
		/// <summary>
		/// Descriptive name or identifier of a device supported by the module, also referred to as a manufactured device.
		/// </summary>
		public TStringA Name
		{
			get
			{
				return m_Name;
			}
			set
			{
				m_Name = value;
			}
		}
		
		/// <summary>
		/// A 32 bit part number. The Part Number is the ID number for the device type, the hardware model of this handled device. 
		/// The Part Number differs from the Serial Numbers in that many devices of a device subclass type or manufacturer may have identical Part Numbers, 
		/// while each will have a unique serial number. The Brimeto Xplore COTS devices encode a SuperMarket ID, Model ID, Revision ID and Make ID into the Part Number.
		/// Supervisor software uses the part number to ensure the SDRAM size.
		/// SDRAM for the Brimeto Xplore PC Integrated Systems is a distinct device that has a different serial number than the Integrated Systems and needs to have a unique device handler.
		/// The part number must match the device type specified in the device driver XML. PartNumberVerified indicates this device's part number has been verified. A value of False indicates 
		/// (i) the part number does not match the expected value, or (ii) there is no way to verify the part number. When False due to (ii), actions should proceed with caution.
		/// </summary>
		public TU32 PartNumber
		{
			get
			{
				return m_PartNumber;
			}
			set
			{
				m_PartNumber = value;
			}
		}
		
		/// <summary>
		/// Capability Ids of PCCards and their Subsystems.  Note that capability Ids are not unique. Different devices may share the same capability Id.
		/// </summary>
		public TU16 CapabilityId
		{
			get
			{
				return m_CapabilityId;
			}
			set
			{
				m_CapabilityId = value;
			}
		}
		
		/// <summary>
		/// 8-bit module or I2C interface (bus) to which a hardware device is attached.
		/// </summary>
		public TU8 HardwareInterface
		{
			get
			{
				return m_HardwareInterface;
			}
			set
			{
				m_HardwareInterface = value;
			}
		}
		
		/// <summary>
		/// 32-bit value of the device serial number. Zero if the device does not have a serial number.
		/// </summary>
		public TU32 SerialNumber
		{
			get
			{
				return m_SerialNumber;
			}
			set
			{
				m_SerialNumber = value;
			}
		}

        #endregion
		
		#region Methods
        public override UInt16 Type_Id
        {
            get { return MountedHw.TypeId; }
        }

        public override int GetHashCode()
        {
            // Every instance hashes to the same value, so hashed collections fall back to Equals
            // for each entry.
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // Only an exact MountedHw is compared field by field; a subclass instance goes to the
            // base comparison.
            if (obj.GetType() == typeof(MountedHw))
            {
				
                MountedHw BaseType = (MountedHw)obj;
                // All six fields must match, including the serial number, so two parts that share
                // part number and capability id but have different serials are not equal.
                if (this.m_Enabled.Equals(BaseType.m_Enabled) == false)
                    return false;
                if (this.m_Name.Equals(BaseType.m_Name) == false)
                    return false;
                if (this.m_PartNumber.Equals(BaseType.m_PartNumber) == false)
                    return false;
                if (this.m_CapabilityId.Equals(BaseType.m_CapabilityId) == false)
                    return false;
                if (this.m_HardwareInterface.Equals(BaseType.m_HardwareInterface) == false)
                    return false;
                if (this.m_SerialNumber.Equals(BaseType.m_SerialNumber) == false)
                    return false;
                return true;
				
            }
            return base.Equals(obj);
        }

        public static bool operator ==(MountedHw a, MountedHw b)
        {
            if (Object.ReferenceEquals(a, b))
                return true;
            if (Object.ReferenceEquals(a, null) || Object.ReferenceEquals(b, null))
                return false;
            return a.Equals(b);
        }

        public static bool operator !=(MountedHw a, MountedHw b)
        {
            return !(a == b);
        }

        /// <summary>
        /// The count argument is not used; each field reads its own size from the stream.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
			try
			{
				// Fields are read in the order enabled, name, part number, capability id,
				// interface, serial; the sender must write them in this same order.
				global::Brimeto.Types.Globals.UnPack(reader, out m_Enabled);
				global::Brimeto.Types.Globals.UnPack(reader, out m_Name);
				global::Brimeto.Types.Globals.UnPack(reader, out m_PartNumber);
				global::Brimeto.Types.Globals.UnPack(reader, out m_CapabilityId);
				global::Brimeto.Types.Globals.UnPack(reader, out m_HardwareInterface);
				global::Brimeto.Types.Globals.UnPack(reader, out m_SerialNumber);
				// Complete is set only after all six fields have been read.
				Parsed = ParsedStatus.Complete;
			}
			catch
			{
				// If any read throws, the status becomes Failed and the exception is passed on,
				// and fields read before the failure keep their new values.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	}
}
#pragma warning restore 1591
