/*
 * Supplies the service information of a connected total station to the common service-info base as
 * a lazily built sequence. The constructor refuses a sensor that is not connected and obtains the
 * service-info proxy from the interface proxy. The cached sensor is kept only so the connection
 * state can be checked again. ServiceInfos queries seven info types in a fixed order, skips any
 * that the driver returns as null, and converts raw numbers into DateTime or TimeSpan values.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.ServiceInfo;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.ServiceInfo;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.ServiceInfo;
using Brimeto.Brasatec.Interfaces.TotalStation.ServiceInfo;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;



namespace TotalStationCalibration
{
    class TotalStationServiceInfo : BrasatecServiceInfoBase
    {
        private readonly CachingSensor sensor;
        private readonly IBrasatecServiceInfoProxy serviceInfoProxy;

        /// <summary>
        /// Throws NotConnectedException before touching the interface proxy when the sensor is not
        /// connected, so serviceInfoProxy is set in every instance that gets constructed.
        /// </summary>
        public TotalStationServiceInfo( CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            if (sensor.ConnectionState == Brimeto.Brasatec.Connection.ConnectionState.Connected)
            {
                serviceInfoProxy = IBrasatecServiceInfoProxy.getBrasatecServiceInfo(interfaceProxy);
            }
            else
            {
                throw new Brimeto.Brasatec.NotConnectedException();
            }
        }

        protected override IEnumerable<Brimeto.Brasatec.Interfaces.ServiceInfo.IServiceInfo> ServiceInfos
        {
            // As an iterator, this getter runs nothing until the first MoveNext. The connection
            // check then happens once, so a disconnect partway through enumeration is not caught,
            // and a disconnected sensor throws on enumeration rather than on property access.
            get
            {
                if (sensor.ConnectionState == Brimeto.Brasatec.Connection.ConnectionState.Connected) {
                    // Each info type is requested by its type code and narrowed by the matching
                    // static getter; a null result leaves that item out of the sequence.
                    IServiceRequiredInfoProxy serviceRequiredInfoProxy = IServiceInfoProxy.getServiceRequiredInfo(serviceInfoProxy.getInfo(ServiceInfoTypeProxy.SIT_ServiceRequiredInfo));
                    if (serviceRequiredInfoProxy != null)
                    {
                        yield return new ServiceRequiredInfo { Value = serviceRequiredInfoProxy.getValue() };
                    }

                    INextServiceDateInfoProxy nextServiceDateInfoProxy = IServiceInfoProxy.getNextServiceDateInfo(serviceInfoProxy.getInfo(ServiceInfoTypeProxy.SIT_NextServiceDate));
                    if (nextServiceDateInfoProxy != null)
                    {
                        // The value counts seconds from the Unix epoch. This DateTime has
                        // Unspecified kind, which ToLocalTime treats as UTC, so 86400 becomes one
                        // day after the epoch in UTC, then shifted to local time.
                        DateTime dateTime = new DateTime(1970, 1, 1);
                        DateTime dateTime2 = dateTime.AddSeconds(nextServiceDateInfoProxy.getValue());
                        dateTime2 = dateTime2.ToLocalTime();
                        yield return new NextServiceDateInfo {
                            Value = dateTime2
                        };
                    }

                    IRuntimeInfoProxy runtimeInfoProxy = IServiceInfoProxy.getRuntimeInfo(serviceInfoProxy.getInfo(ServiceInfoTypeProxy.SIT_RuntimeInfo));
                    if (runtimeInfoProxy != null)
                    {
                        // The runtime is taken as seconds, so 3600 gives a one-hour TimeSpan.
                        yield return
                            new RuntimeInfo { Value = new TimeSpan(0,0,runtimeInfoProxy.getValue()) };
                    }

                    IRuntimeLeftInfoProxy runtimeLeftInfoProxy = IServiceInfoProxy.getRuntimeLeftInfo(serviceInfoProxy.getInfo(ServiceInfoTypeProxy.SIT_RuntimeLeftInfo));
                    if (runtimeLeftInfoProxy != null)
                    {
                        // Here the raw value fills the hours field, so 5 means five hours, unlike
                        // the other runtimes, which are in seconds.
                        yield return
                            new RuntimeLeftInfo { Value = new TimeSpan(runtimeLeftInfoProxy.getValue(), 0, 0) };
                    }

                    ILaserNeedsServiceInfoProxy laserNeedsServiceInfoProxy = IServiceInfoProxy.getLaserNeedsServiceInfo(serviceInfoProxy.getInfo(ServiceInfoTypeProxy.SIT_LaserNeedsService));
                    if (laserNeedsServiceInfoProxy != null)
                    {
                        yield return new LaserNeedsServiceInfo(laserNeedsServiceInfoProxy.getValue());
                    }

                    ILaserLowPowerRuntimeInfoProxy laserLowPowerRuntimeInfoProxy = IServiceInfoProxy.getLaserLowPowerRuntimeInfo(serviceInfoProxy.getInfo(ServiceInfoTypeProxy.SIT_LaserLowPowerRuntime));
                    if (laserLowPowerRuntimeInfoProxy != null)
                    {
                        // Both laser runtimes are in seconds, like the total runtime.
                        yield return
                            new LaserLowPowerRuntimeInfo(new TimeSpan(0,0,laserLowPowerRuntimeInfoProxy.getValue()));
                    }

                    ILaserHighPowerRuntimeInfoProxy laserHighPowerRuntimeInfoProxy = IServiceInfoProxy.getLaserHighPowerRuntimeInfo(serviceInfoProxy.getInfo(ServiceInfoTypeProxy.SIT_LaserHighPowerRuntime));
                    if (laserHighPowerRuntimeInfoProxy != null)
                    {
                        yield return
                            new LaserHighPowerRuntimeInfo(new TimeSpan(0, 0, laserHighPowerRuntimeInfoProxy.getValue()));
                    }
                }
                else
                {
                    throw new Brimeto.Brasatec.NotConnectedException();
                }
            }
        }
    }
}
