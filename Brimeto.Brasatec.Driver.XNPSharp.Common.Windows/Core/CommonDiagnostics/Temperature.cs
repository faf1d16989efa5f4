#pragma warning disable 1591

namespace Brimeto.Core.CommonDiagnostics
{
	using System;
	using System.IO;
	using Brimeto.Types;
	using Brimeto.Types.Devices;

	/// <summary>
	/// Message type 4353: one temperature reading holding capability flags, id, name and value.
	/// </summary>
	[global::Brimeto.Types.Data()]
	internal class Temperature : DeviceValueType
	{
		/// <summary>
		/// Type_Id returns this constant, so changing it changes how the message is tagged.
		/// </summary>
		public const UInt16 TypeId = 4353;
		
		/// <summary>
		/// Optional Device specific temperature hardware capabilities (e.g. Overtemp support). If device supports override temperature then set OverTempCutOFF, OverTempReset, OverTempCutOffC and OverTempResetC in temp.xml(hdx_temp_driver_param.h).
		/// </summary>
		private TU16 m_HwCapability;
		private TU16 m_Id;
		private TStringA m_Name;
		/// <summary>
		/// Value is held in Celsius.
		/// </summary>
		private TD32 m_Value;

		public Temperature()
		{
			m_HwCapability = new TU16();
			m_Id = new TU16();
			m_Name = new TStringA();
			m_Value = new TD32();
		}
		
		public Temperature(TU16 hwCapability, TU16 id, TStringA name, TD32 value)
		{
			m_HwCapability = hwCapability;
			m_Id = id;
			m_Name = name;
			m_Value = value;
		}
		
		#region Attribute

		/// <summary>
		/// Optional Device specific temperature hardware capabilities (e.g. Overtemp support). If device supports override temperature then set OverTempCutOFF, OverTempReset, OverTempCutOffC and OverTempResetC in temp.xml(hdx_temp_driver_param.h).
		/// </summary>
		public TU16 HwCapability
		{
			get
			{
				return m_HwCapability;
			}
			set
			{
				m_HwCapability = value;
			}
		}
		
		/// <summary>
		/// Temp id.
		/// </summary>
		public TU16 Id
		{
			get
			{
				return m_Id;
			}
			set
			{
				m_Id = value;
			}
		}
		
		/// <summary>
		/// A descriptive name of this temperature value.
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
		/// Temperature of the integrated systems in Celsius.
		/// </summary>
		public TD32 Value
		{
			get
			{
				return m_Value;
			}
			set
			{
				m_Value = value;
			}
		}

        #endregion
		
		#region Methods
        public override UInt16 Type_Id
        {
            get { return Temperature.TypeId; }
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
            // Only an exact Temperature is compared field by field; a subclass instance goes to
            // the base comparison.
            if (obj.GetType() == typeof(Temperature))
            {
				
                Temperature BaseType = (Temperature)obj;
                if (this.m_HwCapability.Equals(BaseType.m_HwCapability) == false)
                    return false;
                if (this.m_Id.Equals(BaseType.m_Id) == false)
                    return false;
                if (this.m_Name.Equals(BaseType.m_Name) == false)
                    return false;
                // Value is compared through its own Equals, so readings count as equal only when
                // that comparison finds them equal.
                if (this.m_Value.Equals(BaseType.m_Value) == false)
                    return false;
                return true;
				
            }
            return base.Equals(obj);
        }

        public static bool operator ==(Temperature a, Temperature b)
        {
            if (Object.ReferenceEquals(a, b))
                return true;
            if (Object.ReferenceEquals(a, null) || Object.ReferenceEquals(b, null))
                return false;
            return a.Equals(b);
        }

        public static bool operator !=(Temperature a, Temperature b)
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
				// Fields are read in the order capability, id, name, value; the sender must write
				// them in this same order.
				global::Brimeto.Types.Globals.UnPack(reader, out m_HwCapability);
				global::Brimeto.Types.Globals.UnPack(reader, out m_Id);
				global::Brimeto.Types.Globals.UnPack(reader, out m_Name);
				global::Brimeto.Types.Globals.UnPack(reader, out m_Value);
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
