/*
 * Holds an integer receiver identifier as a GNSS sensor property. Value accepts any int, and the
 * object is tagged with the constant type ReceiverId.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.SensorProperties
{
    using Brimeto.Brasatec.Interfaces.Gnss.SensorProperties;
    using Brimeto.Brasatec.Interfaces.SensorProperties;

    /// <summary>
    /// Implementation of ISensorReceiverIdProperty injection interface.
    /// </summary>
    public class SensorReceiverIdProperty : ISensorReceiverIdProperty
    {
        #region Implementation of Interfaces.Gnss.SensorProperties.ISensorReceiverIdProperty

        public int Value { get; set; }

        /// <summary>
        /// Constant tag that identifies this property among other sensor properties.
        /// </summary>
        public SensorPropertyType SensorPropertyType
        {
            get
            {
                return SensorPropertyTypeGnss.ReceiverId;
            }
        }

        #endregion
    }
}
