/*
 * Packs a device instance and its list of transition errors into a value that can be written to a
 * binary stream. The default constructor fills both fields with empty values, while the other
 * constructor stores whatever it is given. Equality compares the two fields in turn, and the ==
 * operator handles nulls before it defers to Equals.
 */
#pragma warning disable 1591

namespace Brimeto.Core.CommonTypes
{
	using System;
	using System.IO;
	using Brimeto.Types;
	using Brimeto.Types.Devices;

	[global::Brimeto.Types.Data()]
	internal class DeviceTransitionErrors : DeviceValueType
	{
		public const UInt16 TypeId = 68;
		
		/// <summary>
		/// The Handler Id of the device.
		/// </summary>
		private DeviceInstance m_DeviceInstance;
		private TArray<TransitionError> m_TransitionErrors;

		public DeviceTransitionErrors()
		{
			m_DeviceInstance = new DeviceInstance();
			// Both fields start non-null here, so Equals and ToBinaryStream can dereference them
			// without checks.
			m_TransitionErrors = new TArray<TransitionError>();
		}
		
		public DeviceTransitionErrors(DeviceInstance deviceInstance, TArray<TransitionError> transitionErrors)
		{
			m_DeviceInstance = deviceInstance;
			m_TransitionErrors = transitionErrors;
		}
		
		#region Attribute

		/// <summary>
		/// The Handler Id of the device.
		/// </summary>
		public DeviceInstance DeviceInstance
		{
			get
			{
				return m_DeviceInstance;
			}
			set
			{
				m_DeviceInstance = value;
			}
		}
		
		/// <summary>
		/// Lists transition errors encountered in reverse order.
		/// </summary>
		public TransitionError[] TransitionErrors
		{
			get
			{
				// The getter and setter convert between the stored TArray and a plain array
				// through TArray's explicit cast operators.
				return (TransitionError[]) m_TransitionErrors;
			}
			set
			{
				m_TransitionErrors = (TArray<TransitionError>) value;
			}
		}

        #endregion
		
		#region Methods
        public override UInt16 Type_Id
        {
            get { return DeviceTransitionErrors.TypeId; }
        }

        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // Only an exact type match is compared field by field; a subclass instance falls
            // through to base.Equals.
            if (obj.GetType() == typeof(DeviceTransitionErrors))
            {
				
                DeviceTransitionErrors BaseType = (DeviceTransitionErrors)obj;
                if (this.m_DeviceInstance.Equals(BaseType.m_DeviceInstance) == false)
                    return false;
                if (this.m_TransitionErrors.Equals(BaseType.m_TransitionErrors) == false)
                    return false;
                return true;
				
            }
            return base.Equals(obj);
        }

        public static bool operator ==(DeviceTransitionErrors a, DeviceTransitionErrors b)
        {
            // A shared reference, including two nulls, is equal. A null on only one side returns
            // false before Equals is reached.
            if (Object.ReferenceEquals(a, b))
                return true;
            if (Object.ReferenceEquals(a, null) || Object.ReferenceEquals(b, null))
                return false;
            return a.Equals(b);
        }

        public static bool operator !=(DeviceTransitionErrors a, DeviceTransitionErrors b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
			try
			{
				// The device instance is written before the error array, so a reader must consume
				// them in that order.
				m_DeviceInstance.ToBinaryStream(writer);
				m_TransitionErrors.ToBinaryStream(writer);
			}
			catch
			{
				// The exception is rethrown unchanged, and bytes already written stay in the
				// stream.
				throw;
			}
		}
		#endregion
	}
}
#pragma warning restore 1591
