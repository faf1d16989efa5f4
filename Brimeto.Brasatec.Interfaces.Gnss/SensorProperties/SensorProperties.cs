using Brimeto.Brasatec.Interfaces.SensorProperties;

namespace Brimeto.Brasatec.Interfaces.Gnss.SensorProperties
{
    /// <summary>The GNSS sensor properties; each static field is a typed key.</summary>
    public class SensorPropertyTypeGnss : SensorPropertyType
    {
        public static readonly SensorPropertyType<IIsCatalystReceiverProperty> IsCatalystReceiver = new SensorPropertyType<IIsCatalystReceiverProperty>("IsCatalystReceiver");
        public static readonly SensorPropertyType<ISensorNumberOfChannelsProperty> NumberOfChannels = new SensorPropertyType<ISensorNumberOfChannelsProperty>("NumberOfChannels");
        public static readonly SensorPropertyType<ISensorReceiverIdProperty> ReceiverId = new SensorPropertyType<ISensorReceiverIdProperty>("ReceiverId");

        protected SensorPropertyTypeGnss(string name) : base(name)
        {
        }
    }

    public interface IIsCatalystReceiverProperty : ISensorProperty
    {
        bool Value { get; set; }
    }

    public interface ISensorNumberOfChannelsProperty : ISensorProperty
    {
        int Value { get; set; }
    }

    public interface ISensorReceiverIdProperty : ISensorProperty
    {
        int Value { get; set; }
    }
}
