/*
 * Holds a boolean GNSS sensor property that callers set freely. It is tagged with the constant
 * type IsCatalystReceiver so that code handling generic sensor properties can tell it apart.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.SensorProperties
{
    using Brimeto.Brasatec.Interfaces.Gnss.SensorProperties;
    using Brimeto.Brasatec.Interfaces.SensorProperties;

    /// <summary>
    /// Implementation of IIsCatalystReceiverProperty injection interface.
    /// </summary>
    public class IsCatalystReceiverProperty : IIsCatalystReceiverProperty
    {
        #region Implementation of Interfaces.Gnss.SensorProperties.IIsCatalystReceiverProperty

        public bool Value { get; set; }

        /// <summary>
        /// Always returns the same type, whatever Value holds.
        /// </summary>
        public SensorPropertyType SensorPropertyType
        {
            get
            {
                return SensorPropertyTypeGnss.IsCatalystReceiver;
            }
        }

        #endregion
    }
}
