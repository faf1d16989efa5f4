using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// Marks the driver class of a driver assembly and names its IDriverInformation class.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false, Inherited = false)]
    public sealed class SensorDriverAttribute : Attribute
    {
        private readonly Type driverInformationType;

        public SensorDriverAttribute(Type driverInformationType)
        {
            if (driverInformationType == null)
                throw new ArgumentNullException("driverInformationType");
            if (!typeof(IDriverInformation).IsAssignableFrom(driverInformationType))
                throw new ArgumentException("The type must implement IDriverInformation.", "driverInformationType");

            this.driverInformationType = driverInformationType;
        }

        /// <summary>
        /// The class that implements IDriverInformation for the marked driver.
        /// </summary>
        public Type DriverInformationType
        {
            get { return driverInformationType; }
        }
    }
}
