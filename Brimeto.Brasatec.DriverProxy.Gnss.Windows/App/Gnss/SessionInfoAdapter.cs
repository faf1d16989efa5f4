/*
 * Adapts the GNSS session-info proxy to the driver's session-info base class, for deleting
 * sessions and reading the session list. ReadSessionList turns each proxy session into a
 * LogInfoContainer. It converts each log-info entry by its type and drops the types it does not
 * handle. DeleteSession takes back a ProxyLogSessionName produced by ReadSessionList and hands its
 * wrapped proxy object to the proxy. One lock covers both methods, so calls on the shared
 * session-info proxy never overlap.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.SessionInfo;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.Interfaces.Gnss.SessionInfo;
using Brimeto.Brasatec.Interfaces.Gnss.Antenna;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Antenna;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace App.Gnss
{
	internal class SessionInfoAdapter : BrasatecSessionInfoBase
	{
		private readonly ProxyGnssSensor proxySensor;
		private readonly IBrasatecSessionInfoProxy sessionInfoProxy;
		/// <summary>
		/// Shared by DeleteSession and ReadSessionList, so one call on the session proxy cannot
		/// interleave with the other.
		/// </summary>
		private readonly object syncObject = new object();

		public SessionInfoAdapter(ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
		{
			this.proxySensor = proxySensor;
			sessionInfoProxy = IBrasatecSessionInfoProxy.getBrasatecSessionInfo(interfaceProxy);
		}

		public override void DeleteSession(ILogSessionName sessionName)
		{
			lock (syncObject)
			{
				// Only names created by ReadSessionList carry the proxy object that the delete
				// call needs; any other ILogSessionName, or null, is rejected.
				if (!(sessionName is ProxyLogSessionName driverSessionName))
					throw new ArgumentException("Unknown sessionName subclass", nameof(sessionName));

				sessionInfoProxy.deleteSession(ILogInfoProxy.getLogSessionName(driverSessionName.ProxyObject));
			}
		}

		public override SessionListContainer ReadSessionList()
		{
			lock (syncObject)
			{
				var containers = new List<ILogInfoContainer>();
				var sessionList = sessionInfoProxy.readSessionList();
				// Each session yields one container, even when none of its entries are converted
				// and the list stays empty.
				foreach (var sessionInfo in sessionList.getSessionInfo())
				{
					var logInfos = sessionInfo.getLogInfoList();
					var logInfosList = new List<ILogInfo>();
					foreach (var logInfoProxy in logInfos)
					{
						switch (logInfoProxy.getLoggingInfoType())
						{
							case LoggingInfoTypeProxy.LogInfo_LogStartTime:
								// The value is treated as seconds since 1970-01-01; for example,
								// 86400 gives 1970-01-02 00:00. The DateTime is built without a
								// kind, so its Kind is Unspecified.
								ulong startTime = (ulong)ILogInfoProxy.getLogStartTime(logInfoProxy).getStartTime();
								var baseTime = new DateTime(1970, 1, 1);
								logInfosList.Add(new LogStartTime(baseTime.AddSeconds(startTime)));
								break;
							case LoggingInfoTypeProxy.LogInfo_LoggingTime:
								double loggingTime = ILogInfoProxy.getLogTime(logInfoProxy).getTime();
								// The cast truncates toward zero, so 12.9 becomes 12.
								logInfosList.Add(new LogTime((uint)loggingTime));
								break;
							case LoggingInfoTypeProxy.LogInfo_SessionName:
								// clone() gives the ProxyLogSessionName its own proxy object,
								// which DeleteSession later passes back to the proxy.
								logInfosList.Add(new ProxyLogSessionName(logInfoProxy.clone()));
								break;
							// Point names and static epochs fall through without being added, as
							// do all types that are not listed.
							case LoggingInfoTypeProxy.LogInfo_PointName:
								break;
							case LoggingInfoTypeProxy.LogInfo_AntennaHeight:
								var proxyAntennaHeight = ILogInfoProxy.getLogAntennaHeight(logInfoProxy).getHeightConfiguration();
								logInfosList.Add(new LogAntennaHeight(new AntennaHeightConfiguration(
									proxyAntennaHeight.getAntennaHeight(),
									MeasurementMethodMap.Map.MapValueToKey(proxyAntennaHeight.getMeasurementMethod()))));
								break;
							case LoggingInfoTypeProxy.LogInfo_ElevationMask:
								logInfosList.Add(new LogElevationMask(ILogInfoProxy.getLogElevationMask(logInfoProxy).getElevationMask()));
								break;
							case LoggingInfoTypeProxy.LogInfo_StaticEpochs:
								break;
							case LoggingInfoTypeProxy.LogInfo_EpochInterval:
								logInfosList.Add(new LogInterval(ILogInfoProxy.getLogInterval(logInfoProxy).getInterval()));
								break;
							case LoggingInfoTypeProxy.LogInfo_Antenna:
								IAntenna antenna = null;
								var proxyAntenna = ILogInfoProxy.getLogAntenna(logInfoProxy).getAntenna();

								var antennaHeightConfiguration = proxyAntenna.getAntennaHeightConfiguration();
								var measurementMethodList = proxyAntenna.listSupportedMeasurementMethods();
								var supportedMeasurementMethods = new List<MeasurementMethod>();

								foreach (var item in measurementMethodList)
								{
									supportedMeasurementMethods.Add(MeasurementMethodMap.Map.MapValueToKey(item));
								}

								// Construct correct AntennaInfo Type from Sensor data
								switch (proxyAntenna.getType())
								{
									case AntennaTypeProxy.External:
										antenna = new AntennaExternal(proxyAntenna.getID(),
											proxyAntenna.getSerialNumber(),
											new AntennaHeightConfiguration(
												antennaHeightConfiguration.getAntennaHeight(),
												MeasurementMethodMap.Map.MapValueToKey(antennaHeightConfiguration.getMeasurementMethod())),
											supportedMeasurementMethods,
											proxyAntenna.getTrueAntennaHeight());
										break;
									case AntennaTypeProxy.Internal:
										antenna = new AntennaInternal(proxyAntenna.getID(),
											proxyAntenna.getSerialNumber(),
											new AntennaHeightConfiguration(
												antennaHeightConfiguration.getAntennaHeight(),
												MeasurementMethodMap.Map.MapValueToKey(antennaHeightConfiguration.getMeasurementMethod())),
											supportedMeasurementMethods,
											proxyAntenna.getTrueAntennaHeight());
										break;
								}

								logInfosList.Add(new LogAntenna(antenna));
								break;
							default:
								break;
						}
					}

					containers.Add(new LogInfoContainer(logInfosList));
				}
				return new SessionListContainer(containers);
			}
		}
	}
}
