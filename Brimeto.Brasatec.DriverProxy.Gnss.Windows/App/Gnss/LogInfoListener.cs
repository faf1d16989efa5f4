/*
 * Receives log-info updates from the proxy layer and turns each one into event arguments placed on
 * an event queue. onLogInfoUpdate converts the update's container by walking its proxy entries,
 * switching on each entry's logging-info type to build the matching interface object, and wrapping
 * the resulting list in a LogInfoContainer. Proxy enum values are translated back to interface
 * enum values through nested mapping tables. Nothing is raised here directly: the queue set from
 * outside decides when handlers run, and while no queue is set, updates are dropped.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;
using AntennaHeightConfiguration = Brimeto.Brasatec.Interfaces.Gnss.Antenna.AntennaHeightConfiguration;
using MeasurementMethod = Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod;

namespace App.Gnss
{
    internal class LogInfoListener : ILogInfoListenerProxy, IListenerBridge<LogInfoUpdateEventArgs>
    {
        /// <summary>
        /// Set from outside; onLogInfoUpdate reads it once per call.
        /// </summary>
        public IEventInvokeQueue<LogInfoUpdateEventArgs> EventInvokeQueue { get; set; }

        public EventHandler<LogInfoUpdateEventArgs> EventHandler { get; set; }

        public override void onLogInfoUpdate(LogInfoUpdateProxy logInfoUpdate)
        {
            // Copied to a local so that the property being changed between the null check and
            // Enqueue cannot lead to a null dereference.
            IEventInvokeQueue<LogInfoUpdateEventArgs> eventInvokeQueue = EventInvokeQueue;

            if (eventInvokeQueue == null)
            {
                // No queue attached: the update is discarded rather than buffered, and no
                // conversion work is done.
                return;
            }

            // Conversion runs on the calling thread, before the arguments are queued.
            eventInvokeQueue.Enqueue(new LogInfoUpdateEventArgs(ConvertLogInfoContainer(logInfoUpdate.getLogInfoContainer())));
        }

        /// <summary>
        /// Adds exactly one list item per proxy entry, in the proxy's order, so the resulting
        /// container has as many entries as the proxy list.
        /// </summary>
        private static ILogInfoContainer ConvertLogInfoContainer(LogInfoContainerProxy logInfoContainerProxy)
        {
            List<ILogInfo> logInfoList = new List<ILogInfo>();

            foreach (ILogInfoProxy logInfoProxy in logInfoContainerProxy.getLogInfoList())
            {
                ILogInfo logInfo = null;

                // Each case obtains the typed sub-proxy by passing the entry to a static accessor
                // on ILogInfoProxy, then reads its values into the interface object.
                switch (logInfoProxy.getLoggingInfoType())
                {
                    case LoggingInfoTypeProxy.LogInfo_AvailableMemory:
                        // The proxy's byte count is cast to ulong for the interface type.
                        logInfo = new AvailableMemory((ulong)ILogInfoProxy.getAvailableMemory(logInfoProxy).getBytes());
                        break;
                    case LoggingInfoTypeProxy.LogInfo_LogFileInfo:
                        logInfo = new LogFileInfo(new ReceiverFileInfoAdapter(ILogInfoProxy.getLogFileInfo(logInfoProxy).getReceiverFileInfo()));
                        break;
                    case LoggingInfoTypeProxy.LogInfo_LoggingTime:
                        logInfo = new LogTime(ILogInfoProxy.getLogTime(logInfoProxy).getTime());
                        break;
                    case LoggingInfoTypeProxy.LogInfo_LogStartTime:
                        // The proxy start time is treated as seconds added to this base instant,
                        // so a value of 90 yields 00:01:30 on the base day. The DateTime is built
                        // without a kind, so the result has DateTimeKind.Unspecified rather than
                        // Utc.
                        DateTime baseDateTime = new DateTime(1970, 1, 1, 0, 0, 0);
                        logInfo = new LogStartTime(baseDateTime.AddSeconds(ILogInfoProxy.getLogStartTime(logInfoProxy).getStartTime()));
                        break;
                    case LoggingInfoTypeProxy.LogInfo_LoggingTimeFastStatic:
                        ILogTimeFastStaticProxy logTimeFastStaticProxy = ILogInfoProxy.getLogTimeFastStatic(logInfoProxy);
                        // The three durations are passed in the order four, five, then six
                        // satellites, matching the constructor's parameter order.
                        logInfo = new LogTimeFastStatic(logTimeFastStaticProxy.getTime4SV(), logTimeFastStaticProxy.getTime5SV(), logTimeFastStaticProxy.getTime6SV());
                        break;
                    case LoggingInfoTypeProxy.LogInfo_LogState:
                        // MapValueToKey looks up the proxy value among the pairs that the table's
                        // Fill registered and returns the paired interface value.
                        logInfo = new LogState(LogActivityStateMap.Map.MapValueToKey(ILogInfoProxy.getLogState(logInfoProxy).getLogActivityState()));
                        break;
                    case LoggingInfoTypeProxy.LogInfo_LogTimeToGo:
                        logInfo = new LogTimeToGo(ILogInfoProxy.getLogTimeToGo(logInfoProxy).getTime());
                        break;
                    case LoggingInfoTypeProxy.LogInfo_SessionState:
                        logInfo = new LogSessionState(SessionStateMap.Map.MapValueToKey(ILogInfoProxy.getLogSessionState(logInfoProxy).getSessionState()));
                        break;
                    case LoggingInfoTypeProxy.LogInfo_SurveyMode:
                        logInfo = new LogSurveyMode(SurveyModeMap.Map.MapValueToKey(ILogInfoProxy.getLogSurveyMode(logInfoProxy).getSurveyMode()));
                        break;
                    case LoggingInfoTypeProxy.LogInfo_SurveyMotionState:
                        // This mapping table belongs to GnssSurveyLog rather than being nested in
                        // this class.
                        logInfo = new LogSurveyMotionState(GnssSurveyLog.SurveyMotionStateMapping.Map.MapValueToKey(ILogInfoProxy.getLogSurveyMotionState(logInfoProxy).getSurveyMotionState()));
                        break;
                    case LoggingInfoTypeProxy.LogInfo_SurveyType:
                        logInfo = new LogSurveyType(SurveyTypeMap.Map.MapValueToKey(ILogInfoProxy.getLogSurveyType(logInfoProxy).getSurveyType()));
                        break;
                    case LoggingInfoTypeProxy.LogInfo_AntennaHeight:
                        AntennaHeightConfigurationProxy heightConfigurationProxy = ILogInfoProxy.getLogAntennaHeight(logInfoProxy).getHeightConfiguration();
                        // The antenna height is copied unchanged; only the measurement method goes
                        // through a mapping table.
                        logInfo = new LogAntennaHeight(new AntennaHeightConfiguration(heightConfigurationProxy.getAntennaHeight(), MeasurementMethodMap.Map.MapValueToKey(heightConfigurationProxy.getMeasurementMethod())));
                        break;
                    case LoggingInfoTypeProxy.LogInfo_PointName:
                        logInfo = new LogPointName(ILogInfoProxy.getLogPointName(logInfoProxy).getName());
                        break;
                    case LoggingInfoTypeProxy.LogInfo_SessionName:
                        logInfo = new LogSessionName(ILogInfoProxy.getLogSessionName(logInfoProxy).getName());
                        break;
                    case LoggingInfoTypeProxy.LogInfo_Antenna:
                        // Builds a complete antenna object from three pieces: its current height
                        // configuration, each measurement method the proxy lists as supported, and
                        // the type-specific class chosen below.
                        IAntennaProxy antennaProxy = ILogInfoProxy.getLogAntenna(logInfoProxy).getAntenna();
                        AntennaHeightConfigurationProxy antennaHeightConfigurationProxy = antennaProxy.getAntennaHeightConfiguration();

                        AntennaHeightConfiguration antennaHeightConfiguration = new AntennaHeightConfiguration(antennaHeightConfigurationProxy.getAntennaHeight(), MeasurementMethodMap.Map.MapValueToKey(antennaHeightConfigurationProxy.getMeasurementMethod()));
                        List<MeasurementMethod> supportedMeasurementMethods = new List<MeasurementMethod>();

                        // Keeps the proxy's order, so the supported methods list matches the proxy
                        // list one for one.
                        foreach (MeasurementMethodProxy measurementMethodProxy in antennaProxy.listSupportedMeasurementMethods())
                        {
                            supportedMeasurementMethods.Add(MeasurementMethodMap.Map.MapValueToKey(measurementMethodProxy));
                        }

                        Brimeto.Brasatec.Interfaces.Gnss.Antenna.IAntenna antenna = null;

                        // Internal and external antennas take identical arguments; the proxy type
                        // only selects which class is built.
                        switch (antennaProxy.getType())
                        {
                            case Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.AntennaTypeProxy.Internal:
                                antenna = new Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Antenna.AntennaInternal(antennaProxy.getID(), antennaProxy.getSerialNumber(), antennaHeightConfiguration, supportedMeasurementMethods, antennaProxy.getTrueAntennaHeight());
                                break;
                            case Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.AntennaTypeProxy.External:
                                antenna = new Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Antenna.AntennaExternal(antennaProxy.getID(), antennaProxy.getSerialNumber(), antennaHeightConfiguration, supportedMeasurementMethods, antennaProxy.getTrueAntennaHeight());
                                break;
                        }

                        logInfo = new LogAntenna(antenna);
                        break;
                    case LoggingInfoTypeProxy.LogInfo_EpochInterval:
                        logInfo = new LogInterval(ILogInfoProxy.getLogInterval(logInfoProxy).getInterval());
                        break;
                    case LoggingInfoTypeProxy.LogInfo_StaticEpochs:
                        logInfo = new LogStaticEpochs(ILogInfoProxy.getLogStaticEpochs(logInfoProxy).getEpochs());
                        break;
                    case LoggingInfoTypeProxy.LogInfo_ElevationMask:
                        logInfo = new LogElevationMask(ILogInfoProxy.getLogElevationMask(logInfoProxy).getElevationMask());
                        break;
                    case LoggingInfoTypeProxy.LogInfo_PostProcessingAssessment:
                        ILogPostProcessingAssessmentProxy logPostProcessingAssessmentProxy = ILogInfoProxy.getLogPostProcessingAssessment(logInfoProxy);
                        // The six values are passed positionally as horizontal, vertical,
                        // satellite count, logging duration, code and carrier, and must match the
                        // constructor order.
                        logInfo = new LogPostProcessingAssessment(logPostProcessingAssessmentProxy.getCurrentHorizontal(),
                            logPostProcessingAssessmentProxy.getCurrentVertical(),
                            logPostProcessingAssessmentProxy.getNumberOfUsedSatellites(),
                            logPostProcessingAssessmentProxy.getCurrentLoggingDuration(),
                            logPostProcessingAssessmentProxy.getCode(),
                            logPostProcessingAssessmentProxy.getCarrier());
                        break;
                    case LoggingInfoTypeProxy.LogInfo_AchievedBaselineLength:
                        logInfo = new LogAchievedBaselineLength(ILogInfoProxy.getLogAchievedBaselineLength(logInfoProxy).getAchievedBaselineLength());
                        break;
                }

                logInfoList.Add(logInfo);
            }

            return new LogInfoContainer(logInfoList);
        }

        /// <summary>
        /// Each nested table pairs an interface enum member with its proxy counterpart. Fill
        /// registers the pairs, and the converter looks them up in the proxy-to-interface
        /// direction.
        /// </summary>
        private class LogActivityStateMap : MappingTable<LogActivityStateMap, LogActivityState, LogActivityStateProxy>
        {
            protected override void Fill()
            {
                // Registers both activity states, so either proxy state can be translated.
                base.Add(LogActivityState.Active, LogActivityStateProxy.LogActivityState_Active);
                base.Add(LogActivityState.Inactive, LogActivityStateProxy.LogActivityState_Inactive);
            }
        }

        private class SessionStateMap : MappingTable<SessionStateMap, SessionState, SessionStateProxy>
        {
        }

        private class SurveyTypeMap : MappingTable<SurveyTypeMap, SurveyType, SurveyTypeProxy>
        {
        }

        private class SurveyModeMap : MappingTable<SurveyModeMap, SurveyMode, SurveyModeProxy>
        {
            protected override void Fill()
            {
                // Registers the four survey modes that conversion can translate from proxy values.
                base.Add(SurveyMode.NoSurvey, SurveyModeProxy.SurveyMode_NoSurvey);
                base.Add(SurveyMode.Auto, SurveyModeProxy.SurveyMode_Auto);
                base.Add(SurveyMode.Manual, SurveyModeProxy.SurveyMode_Manual);
                base.Add(SurveyMode.Scheduled, SurveyModeProxy.SurveyMode_Scheduled);
            }
        }
    }
}
