/*
 * Reports the instrument's service information as a sequence of one or two entries: the next
 * service date when the instrument has one, then whether service is due.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon.Interfaces.ServiceInfo;
using Brimeto.Brasatec.Interfaces.ServiceInfo;
namespace DeviceMessages
{
    internal class ServiceInfoAdapter : BrasatecServiceInfoBase
    {
        private readonly InstrumentSensor sensor;

        public ServiceInfoAdapter(InstrumentSensor sensor)
        {
            this.sensor = sensor;
        }

        /// <summary>
        /// Lazy iterator: the connection is checked on first enumeration, and the next service date
        /// is included only when HasServiceDate() returns true.
        /// </summary>
        protected override IEnumerable<IServiceInfo> ServiceInfos
        {
            get
            {
                {
                    // A new pass over the sequence queries the instrument again, including
                    // HasServiceDate, so the entry count can change between enumerations.
                    this.sensor.CheckConnected();
                    if (this.sensor.Instrument.HasServiceDate())
                    {
                        NextServiceDateInfo nextServiceDateInfo;
                        nextServiceDateInfo = new NextServiceDateInfo();
                        {
                            nextServiceDateInfo.Value = this.sensor.Instrument.GetNextServiceDate();
                            yield return nextServiceDateInfo;
                        }
                    }

                    // The service-required entry is yielded whether or not a date was reported, so
                    // the sequence always ends with it and is never empty unless a query throws.
                    ServiceRequiredInfo serviceRequiredInfo;
                    serviceRequiredInfo = new ServiceRequiredInfo();
                    {
                        serviceRequiredInfo.Value = this.sensor.Instrument.IsServiceDue();
                        yield return serviceRequiredInfo;
                    }
                }
            }
        }
    }
}
