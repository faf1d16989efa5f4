#pragma warning disable 1591

namespace Brimeto.Core.CommonTypes
{
	using System;
	using System.IO;
	using Brimeto.Types;
	using Brimeto.Types.Devices;

	/// <summary>
	/// Message type 69: handler instance, handler address and current state, written in that order.
	/// </summary>
	[global::Brimeto.Types.Data()]
	internal class DeviceHandlerInfo : DeviceValueType
	{
		/// <summary>
		/// Type_Id returns this constant, so changing it changes how the message is tagged.
		/// </summary>
		public const UInt16 TypeId = 69;
		
		/// <summary>
		/// A unique integer value that is returned by the device driver to the Supervisor daemon when the Supervisor manages a device driver.
		/// </summary>
		private DeviceInstance m_DeviceHandlerInstance;
		private TU32 m_DeviceHandlerAddress;
		private TU8 m_CurrentState;

		public DeviceHandlerInfo()
		{
			m_DeviceHandlerInstance = new DeviceInstance();
			m_DeviceHandlerAddress = new TU32();
			m_CurrentState = new TU8();
		}
		
		public DeviceHandlerInfo(DeviceInstance deviceHandlerInstance, TU32 deviceHandlerAddress, TU8 currentState)
		{
			m_DeviceHandlerInstance = deviceHandlerInstance;
			m_DeviceHandlerAddress = deviceHandlerAddress;
			m_CurrentState = currentState;
		}
		
		#region Attribute

		/// <summary>
		/// A unique integer value that is returned by the device driver to the Supervisor daemon when the Supervisor manages a device driver.
		/// </summary>
		public DeviceInstance DeviceHandlerInstance
		{
			get
			{
				return m_DeviceHandlerInstance;
			}
			set
			{
				m_DeviceHandlerInstance = value;
			}
		}
		
		/// <summary>
		/// This is the current device handler VIA CPU Address (physical address of the device). It could change if a PC Card is ejected and inserted into different slots.
		/// If the device has power and is connected, then it is the actual physical address; otherwise its the last known address, and only valid with relation to the CurrentState of the device.
		/// </summary>
		public TU32 DeviceHandlerAddress
		{
			get
			{
				return m_DeviceHandlerAddress;
			}
			set
			{
				m_DeviceHandlerAddress = value;
			}
		}
		
		/// <summary>
		/// List of CurrentState.
		/// </summary>
		public TU8 CurrentState
		{
			get
			{
				return m_CurrentState;
			}
			set
			{
				m_CurrentState = value;
			}
		}

        #endregion
		
		#region Methods
        public override UInt16 Type_Id
        {
            get { return DeviceHandlerInfo.TypeId; }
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
            // Only an exact DeviceHandlerInfo is compared field by field; a subclass instance goes
            // to the base comparison.
            if (obj.GetType() == typeof(DeviceHandlerInfo))
            {
				
                DeviceHandlerInfo BaseType = (DeviceHandlerInfo)obj;
                if (this.m_DeviceHandlerInstance.Equals(BaseType.m_DeviceHandlerInstance) == false)
                    return false;
                if (this.m_DeviceHandlerAddress.Equals(BaseType.m_DeviceHandlerAddress) == false)
                    return false;
                if (this.m_CurrentState.Equals(BaseType.m_CurrentState) == false)
                    return false;
                return true;
				
            }
            return base.Equals(obj);
        }

        public static bool operator ==(DeviceHandlerInfo a, DeviceHandlerInfo b)
        {
            if (Object.ReferenceEquals(a, b))
                return true;
            // Null is equal only to null; a non-null operand never equals null.
            if (Object.ReferenceEquals(a, null) || Object.ReferenceEquals(b, null))
                return false;
            return a.Equals(b);
        }

        public static bool operator !=(DeviceHandlerInfo a, DeviceHandlerInfo b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
			try
			{
				// Field order on the wire is instance, address, state; reordering these lines
				// changes the byte layout the other side expects.
				m_DeviceHandlerInstance.ToBinaryStream(writer);
				m_DeviceHandlerAddress.ToBinaryStream(writer);
				m_CurrentState.ToBinaryStream(writer);
			}
			catch
			{
				throw;
			}
		}
		#endregion
	}
}
#pragma warning restore 1591
