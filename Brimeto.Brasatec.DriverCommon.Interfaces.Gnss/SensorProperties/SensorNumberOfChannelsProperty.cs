/*
 * Holds an integer sensor property for the receiver's channel count. Value is set without any
 * range check, and the property is always tagged with the constant type NumberOfChannels.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.SensorProperties
{
    using Brimeto.Brasatec.Interfaces.Gnss.SensorProperties;
    using Brimeto.Brasatec.Interfaces.SensorProperties;

    /// <summary>
    /// Implementation of ISensorNumberOfChannelsProperty injection interface.
    /// </summary>
    public class SensorNumberOfChannelsProperty : ISensorNumberOfChannelsProperty
    {
        #region Implementation of Interfaces.Gnss.SensorProperties.ISensorNumberOfChannelsProperty

        public int Value { get; set; }

        /// <summary>
        /// The type tag is fixed and does not depend on Value.
        /// </summary>
        public SensorPropertyType SensorPropertyType
        {
            get
            {
                return SensorPropertyTypeGnss.NumberOfChannels;
            }
        }

        #endregion
    }
}
