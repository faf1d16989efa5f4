using System;

namespace Brimeto.Brasatec.Interfaces.SensorProperties
{
    /// <summary>
    /// Names one property of a sensor; the static fields are the common ones. Two instances are equal when they have the same name and the same
    /// type.
    /// </summary>
    public class SensorPropertyType : IEquatable<SensorPropertyType>
    {
        private readonly string name;

        public static readonly SensorPropertyType<ISensorNameProperty> Name = new SensorPropertyType<ISensorNameProperty>("Name");
        public static readonly SensorPropertyType<ISensorModelProperty> Model = new SensorPropertyType<ISensorModelProperty>("Model");
        public static readonly SensorPropertyType<ISensorSerialNumberProperty> SerialNumber = new SensorPropertyType<ISensorSerialNumberProperty>("SerialNumber");
        public static readonly SensorPropertyType<ISensorFirmwareProperty> Firmware = new SensorPropertyType<ISensorFirmwareProperty>("Firmware");
        public static readonly SensorPropertyType<ISensorFirmwareExpireDateProperty> FirmwareExpireDate = new SensorPropertyType<ISensorFirmwareExpireDateProperty>("FirmwareExpireDate");
        public static readonly SensorPropertyType<ISensorFirmwareWarrantyDateProperty> FirmwareWarrantyDate = new SensorPropertyType<ISensorFirmwareWarrantyDateProperty>("FirmwareWarrantyDate");
        public static readonly SensorPropertyType<ISensorInstalledMemoryProperty> InstalledMemory = new SensorPropertyType<ISensorInstalledMemoryProperty>("InstalledMemory");
        public static readonly SensorPropertyType<IFirmwareUpdateRecommendedProperty> FirmwareUpdateRecommended = new SensorPropertyType<IFirmwareUpdateRecommendedProperty>("FirmwareUpdateRecommended");

        protected SensorPropertyType(string name)
        {
            if (name == null)
                throw new ArgumentNullException("name");
            this.name = name;
        }

        /// <summary>
        /// The interface this type stands for.
        /// </summary>
        public virtual Type Type
        {
            get { return null; }
        }

        public bool Equals(SensorPropertyType other)
        {
            if (ReferenceEquals(other, null))
                return false;
            return name == other.name && Type == other.Type;
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as SensorPropertyType);
        }

        public override int GetHashCode()
        {
            return name.GetHashCode();
        }

        public override string ToString()
        {
            return name;
        }
    }

    /// <summary>
    /// A SensorPropertyType bound to the interface T.
    /// </summary>
    public class SensorPropertyType<T> : SensorPropertyType where T : ISensorProperty
    {
        public SensorPropertyType(string name) : base(name)
        {
        }

        public override Type Type
        {
            get { return typeof(T); }
        }
    }
}
