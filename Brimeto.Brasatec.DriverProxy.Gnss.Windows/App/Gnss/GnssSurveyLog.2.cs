/*
 * Adapts the driver-side data log survey object to the public BrasatecDataLogSurveyBase API for a
 * GNSS proxy sensor. The constructor fetches the driver survey object once, and later calls
 * forward to it. Enums pass through the nested MappingTable subclasses: public session and
 * parameter types become driver values on the way in, and driver values become public ones on the
 * way out. StartSurvey packs the caller's log parameters into a driver LogSettingsProxy, starts
 * the driver survey and wraps the returned session in a class chosen by the session's reported
 * type; EndSurvey stops the survey and clears that session. Most members first require the sensor
 * to be connected and throw NotConnectedException otherwise, and StartSurvey and EndSurvey share
 * one lock.
 */
namespace App.Gnss
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using Brimeto.Brasatec;
    using Brimeto.Brasatec.Connection;
    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
    using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;
    using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
    using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

    /// <summary>
    /// Encapsulates the data log survey functions for proxies.
    /// </summary>
    internal class GnssSurveyLog : BrasatecDataLogSurveyBase
    {
        /// <summary>
        /// Fixed at construction; each connection check in this class reads its ConnectionState at
        /// call time, so a sensor that disconnects later makes those members throw.
        /// </summary>
        private readonly ProxyGnssSensor sensor;
        /// <summary>
        /// Driver survey object, assigned only in the constructor; every driver call in this class
        /// goes through it.
        /// </summary>
        private IBrasatecDataLogSurveyProxy brasatecDataLogSurvey;
        /// <summary>
        /// Last settings passed to StartSurvey or assigned through CurrentLogSettings;
        /// CurrentLogSettings returns this cached value rather than asking the driver.
        /// </summary>
        private LogSettings logSettings;
        /// <summary>
        /// Driver-side copy of the settings, rebuilt from scratch on each StartSurvey call and
        /// handed to the driver's startSurvey.
        /// </summary>
        private LogSettingsProxy logSettingsProxy;
        /// <summary>
        /// Written only by the protected LogInterval setter; the LogInterval getter asks the driver
        /// instead of reading this field.
        /// </summary>
        private double logInterval;
        /// <summary>
        /// Written only by the protected IsLoggingActive setter; the getter queries the driver
        /// instead.
        /// </summary>
        private bool isLoggingActive;
        /// <summary>
        /// Backs RunningSurveyLogSession: StartSurvey sets it to the new session wrapper and
        /// EndSurvey resets it to null.
        /// </summary>
        private ISurveyLogSession currentSurveyLogSession;
        /// <summary>
        /// Lock shared by StartSurvey and EndSurvey so that starting and ending a survey cannot
        /// interleave; no other member takes it.
        /// </summary>
        private readonly object syncRoot = new object();

        /// <summary>
        /// Initializes a new instance of the <see cref="GnssSurveyLog"/> class.
        /// </summary>
        /// <param name="proxySensor">The (already connected!) sensor the resulting <see cref="BrasatecDataLogSurveyBase"/>
        /// proxy shall send its commands to.</param>
        /// <param name="interfaceProxy">A collection of all interface proxies.</param>
        public GnssSurveyLog(ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.sensor = proxySensor;
            // The connection is checked before the driver object is fetched, so an instance only
            // exists with a driver survey object; a disconnected sensor makes construction fail
            // with NotConnectedException.
            if (this.sensor.ConnectionState == ConnectionState.Connected)
            {
                this.brasatecDataLogSurvey = IBrasatecDataLogSurveyProxy.getBrasatecDataLogSurvey(interfaceProxy);
            }
            else
            {
                throw new NotConnectedException();
            }
        }

        /// <inheritdoc/>
        public override SurveyMotionState CurrentSurveyMotionState
        {
            get
            {
                // The driver's current motion state is turned into the public enum by
                // MapValueToKey, the driver-to-public lookup of SurveyMotionStateMapping; unlike
                // most members, this getter makes no connection check before calling the driver.
                return MappingTable<SurveyMotionStateMapping, SurveyMotionState, SurveyMotionStateProxy>.Map.MapValueToKey(this.brasatecDataLogSurvey.getCurrentSurveyMotionState());
            }

            // Assignments are discarded; the getter always reads the state from the driver.
            protected set { }
        }

        /// <inheritdoc/>
        public override ISurveyLogSession RunningSurveyLogSession
        {
            get
            {
                // Plain field access with no connection check and no lock, so it can still be read
                // after the sensor disconnects.
                return this.currentSurveyLogSession;
            }

            set
            {
                // Public setter that StartSurvey and EndSurvey also use, so an outside assignment
                // is replaced by the next start or end.
                this.currentSurveyLogSession = value;
            }
        }

        /// <inheritdoc/>
        public override LogSettings CurrentLogSettings
        {
            get
            {
                // Both accessors require a connection even though they only touch the cached
                // field.
                if (this.sensor.ConnectionState == ConnectionState.Connected)
                {
                    return this.logSettings;
                }
                else
                {
                    throw new NotConnectedException();
                }
            }

            set
            {
                if (this.sensor.ConnectionState == ConnectionState.Connected)
                {
                    this.logSettings = value;
                }
                else
                {
                    throw new NotConnectedException();
                }
            }
        }

        /// <inheritdoc/>
        public override double LogInterval
        {
            get
            {
                if (this.sensor.ConnectionState == ConnectionState.Connected)
                {
                    // Queried from the driver on every read, so the result is the driver's current
                    // interval rather than a locally stored one.
                    return this.brasatecDataLogSurvey.getLogInterval();
                }
                else
                {
                    throw new NotConnectedException();
                }
            }

            protected set
            {
                // Stores the value locally only; nothing is passed to the driver here.
                this.logInterval = value;
            }
        }

        /// <inheritdoc/>
        public override bool IsLoggingActive
        {
            get
            {
                if (this.sensor.ConnectionState == ConnectionState.Connected)
                {
                    // Live driver query on every read, as LogInterval does.
                    return this.brasatecDataLogSurvey.isLoggingActive();
                }
                else
                {
                    throw new NotConnectedException();
                }
            }

            protected set
            {
                if (this.sensor.ConnectionState == ConnectionState.Connected)
                {
                    // Stored locally only, after the same connection check the getter makes.
                    this.isLoggingActive = value;
                }
                else
                {
                    throw new NotConnectedException();
                }
            }
        }

        /// <inheritdoc/>
        public override ISurveyLogSession StartSurvey(LogSettings logSettings)
        {
            // The whole start sequence, from building driver settings to storing the session
            // wrapper, runs under the lock shared with EndSurvey.
            lock (this.syncRoot)
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // Cached before the parameters are checked, so if an unknown parameter raises an
                // ArgumentException below, CurrentLogSettings already returns these settings while
                // the driver survey has not been started.
                this.logSettings = logSettings;

                // MapKeyToValue turns the public session type into the driver enum, for example
                // SurveyLogSessionType.FastStatic into SurveyLogSessionType_FastStatic, and that
                // value seeds a new driver settings object that replaces the previous one.
                this.logSettingsProxy = new LogSettingsProxy(MappingTable<SurveyLogSessionTypeMapping, SurveyLogSessionType, SurveyLogSessionTypeProxy>.Map.MapKeyToValue(logSettings.LogSessionType));

                // Parameters are added in the order GetLogParameters yields them; an empty
                // parameter list leaves driver settings that hold only the session type.
                foreach (var logParameter in logSettings.GetLogParameters())
                {
                    // Only parameters holding a driver ILogParameterProxy can be passed on; the
                    // held driver object, not the wrapper, goes into the driver settings.
                    var proxyLogParameter = logParameter as IProxyObjectHolder<ILogParameterProxy>;
                    if (proxyLogParameter != null)
                    {
                        this.logSettingsProxy.add(proxyLogParameter.ProxyObject);
                    }
                    else
                    {
                        // The first parameter without a driver object aborts the call; parameters
                        // added before it stay in logSettingsProxy, but startSurvey is never
                        // reached.
                        throw new ArgumentException("Unknown parameter subclass", nameof(logSettings));
                    }
                }

                // Starts the survey in the driver; the returned session object is what the wrapper
                // built below forwards to.
                var sessionProxy = this.brasatecDataLogSurvey.startSurvey(this.logSettingsProxy);

                // The wrapper is chosen from the type the driver session reports, not from the
                // type requested in logSettings.
                var sessionType = sessionProxy.getSurveyLogSessionType();
                switch (sessionType)
                {
                    // Static single, static single on controller and continue sessions share
                    // LiveSurveyLogSession; a session reporting StaticSingleOnController, for
                    // example, is wrapped as a LiveSurveyLogSession.
                    case SurveyLogSessionTypeProxy.SurveyLogSessionType_StaticSingle:
                    case SurveyLogSessionTypeProxy.SurveyLogSessionType_StaticSingleOnController:
                    case SurveyLogSessionTypeProxy.SurveyLogSessionType_Continue:
                        this.RunningSurveyLogSession = new LiveSurveyLogSession(this.sensor, this, sessionProxy);
                        break;
                    // Scheduled static single sessions get their own wrapper type.
                    case SurveyLogSessionTypeProxy.SurveyLogSessionType_ScheduledStaticSingle:
                        this.RunningSurveyLogSession = new ScheduledSurveyLogSession(this.sensor, this, sessionProxy);
                        break;
                    // Both fast-static variants share FastStaticSurveyLogSessionProxy.
                    case SurveyLogSessionTypeProxy.SurveyLogSessionType_FastStatic:
                    case SurveyLogSessionTypeProxy.SurveyLogSessionType_FastStaticOnController:
                        this.RunningSurveyLogSession = new FastStaticSurveyLogSessionProxy(this.sensor, this, sessionProxy);
                        break;
                    // Check sessions are wrapped as ReadOnlySurveyLogSession.
                    case SurveyLogSessionTypeProxy.SurveyLogSessionType_Check:
                        this.RunningSurveyLogSession = new ReadOnlySurveyLogSession(this.sensor, this, sessionProxy);
                        break;
                }

                // Returns the stored field, so the caller gets the same object that
                // RunningSurveyLogSession exposes until EndSurvey clears it.
                return this.RunningSurveyLogSession;
            }
        }

        /// <inheritdoc/>
        public override void EndSurvey()
        {
            // Same lock as StartSurvey, so a survey cannot be ended while another is being set up.
            lock (this.syncRoot)
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // The driver is told first; if endSurvey throws, the next line is skipped and
                // RunningSurveyLogSession still holds the old session.
                this.brasatecDataLogSurvey.endSurvey();
                this.RunningSurveyLogSession = null;
            }
        }

        /// <inheritdoc/>
        public override IEnumerable<SurveyLogSessionType> ListSupportedSessionTypes()
        {
            // Because this method is an iterator using yield return, this check and the driver
            // call run only when enumeration begins, not when the method is called.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // Each driver value is mapped to the public enum one at a time as the caller
            // enumerates.
            var surveyLogSessionTypeVector = this.brasatecDataLogSurvey.listSupportedSessionTypes();

            foreach (var surveyLogSessionTypeProxy in surveyLogSessionTypeVector)
            {
                yield return MappingTable<SurveyLogSessionTypeMapping, SurveyLogSessionType, SurveyLogSessionTypeProxy>. Map.MapValueToKey(surveyLogSessionTypeProxy);
            }
        }

        /// <inheritdoc/>
        public override IEnumerable<LogParameterType> ListSupportedSurveyLogParameters(SurveyLogSessionType surveyLogSessionType)
        {
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // Not an iterator, so the connection check and the driver call happen immediately; the
            // session type is mapped to the driver enum, and the returned driver parameter types
            // are mapped back lazily by ConvertLogParameterTypes.
            return this.ConvertLogParameterTypes(this.brasatecDataLogSurvey.listSupportedSurveyLogParameters(MappingTable<SurveyLogSessionTypeMapping, SurveyLogSessionType, SurveyLogSessionTypeProxy>.Map.MapKeyToValue(surveyLogSessionType)));
        }

        /// <inheritdoc/>
        public override TLogParameter CreateLogParameter<TLogParameter>(LogParameterType<TLogParameter> logParameterType)
        {
            // The check comes before any type matching, so even types left to the base
            // implementation require a connection here.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The runtime class of the requested parameter-type object is compared with that of
            // each static LogParameterType instance in the order below; the first match creates a
            // driver parameter of the matching driver enum and wraps it, and the as cast gives
            // null when the wrapper is not a TLogParameter.
            if (logParameterType.GetType() == LogParameterType.LogFile.GetType())
            {
                // For example, requesting LogParameterType.LogFile creates a driver
                // LogParameterType_LogFile parameter and returns it inside a
                // LogFileParameterAdapter.
                return new LogFileParameterAdapter(this.brasatecDataLogSurvey.createLogParameter(LogParameterTypeProxy.LogParameterType_LogFile)) as TLogParameter;
            }
            else if (logParameterType.GetType() == LogParameterType.LogAntennaHeight.GetType())
            {
                return new AntennaHeightParameterProxy(this.brasatecDataLogSurvey.createLogParameter(LogParameterTypeProxy.LogParameterType_LogAntennaHeight)) as TLogParameter;
            }
            else if (logParameterType.GetType() == LogParameterType.LogDuration.GetType())
            {
                return new LogDurationParameterProxy(this.brasatecDataLogSurvey.createLogParameter(LogParameterTypeProxy.LogParameterType_LogDuration)) as TLogParameter;
            }
            else if (logParameterType.GetType() == LogParameterType.LogPointCode.GetType())
            {
                return new LogPointCodeParameterAdapter(this.brasatecDataLogSurvey.createLogParameter(LogParameterTypeProxy.LogParameterType_LogPointCode)) as TLogParameter;
            }
            else if (logParameterType.GetType() == LogParameterType.LogPointName.GetType())
            {
                return new LogPointNameAdapter(this.brasatecDataLogSurvey.createLogParameter(LogParameterTypeProxy.LogParameterType_LogPointName)) as TLogParameter;
            }
            else if (logParameterType.GetType() == LogParameterType.LogInterval.GetType())
            {
                return new LogIntervalParameterAdapter(this.brasatecDataLogSurvey.createLogParameter(LogParameterTypeProxy.LogParameterType_LogInterval)) as TLogParameter;
            }
            else if (logParameterType.GetType() == LogParameterType.LogStartTime.GetType())
            {
                return new LogStartTimeAdapter(this.brasatecDataLogSurvey.createLogParameter(LogParameterTypeProxy.LogParameterType_LogStartTime)) as TLogParameter;
            }
            else if (logParameterType.GetType() == LogParameterType.LogFastStaticTime.GetType())
            {
                return new LogFastStaticTimeParameterProxy(this.brasatecDataLogSurvey.createLogParameter(LogParameterTypeProxy.LogParameterType_LogFastStaticTime)) as TLogParameter;
            }
            else if (logParameterType.GetType() == LogParameterType.LogDiagnostic.GetType())
            {
                return new LogDiagnosticParameterProxy(this.brasatecDataLogSurvey.createLogParameter(LogParameterTypeProxy.LogParameterType_LogDiagnostic)) as TLogParameter;
            }
            else if (logParameterType.GetType() == LogParameterType.LogPPA.GetType())
            {
                // LogPPA corresponds to the driver's PostProcessingAssessment parameter type.
                return new LogPostProcessingAssessmentAdapter(this.brasatecDataLogSurvey.createLogParameter(LogParameterTypeProxy.LogParameterType_PostProcessingAssessment)) as TLogParameter;
            }

            // A type whose runtime class matches none of the branches above is handed to the base
            // implementation.
            return base.CreateLogParameter(logParameterType);
        }

        /// <summary>
        /// Maps a survey log session type.
        /// </summary>
        public class SurveyLogSessionTypeMapping : MappingTable<SurveyLogSessionTypeMapping, SurveyLogSessionType, SurveyLogSessionTypeProxy>
        {
            /// <inheritdoc/>
            protected override void Fill()
            {
                // Seven one-to-one pairs of public and driver session types, looked up in both
                // directions: public to driver in StartSurvey and
                // ListSupportedSurveyLogParameters, driver to public in ListSupportedSessionTypes;
                // a session type also needs a case in StartSurvey's switch to get a wrapper.
                this.Add(SurveyLogSessionType.Check, SurveyLogSessionTypeProxy.SurveyLogSessionType_Check);
                this.Add(SurveyLogSessionType.Continue, SurveyLogSessionTypeProxy.SurveyLogSessionType_Continue);
                this.Add(SurveyLogSessionType.FastStatic, SurveyLogSessionTypeProxy.SurveyLogSessionType_FastStatic);
                this.Add(SurveyLogSessionType.FastStaticOnController, SurveyLogSessionTypeProxy.SurveyLogSessionType_FastStaticOnController);
                this.Add(SurveyLogSessionType.ScheduledStaticSingle, SurveyLogSessionTypeProxy.SurveyLogSessionType_ScheduledStaticSingle);
                this.Add(SurveyLogSessionType.StaticSingle, SurveyLogSessionTypeProxy.SurveyLogSessionType_StaticSingle);
                this.Add(SurveyLogSessionType.StaticSingleOnController, SurveyLogSessionTypeProxy.SurveyLogSessionType_StaticSingleOnController);
            }
        }

        /// <summary>
        /// Maps a survey motion state.
        /// </summary>
        public class SurveyMotionStateMapping : MappingTable<SurveyMotionStateMapping, SurveyMotionState, SurveyMotionStateProxy>
        {
        }

        /// <summary>
        /// Maps a log parameter type.
        /// </summary>
        private class LogParameterTypeMapping : MappingTable<LogParameterTypeMapping, LogParameterType, LogParameterTypeProxy>
        {
            /// <inheritdoc/>
            protected override void Fill()
            {
                // Ten pairs of public and driver parameter types; within this class only
                // ConvertLogParameterTypes reads this table, because CreateLogParameter names the
                // driver values directly.
                this.Add(LogParameterType.LogFile, LogParameterTypeProxy.LogParameterType_LogFile);
                this.Add(LogParameterType.LogPointName, LogParameterTypeProxy.LogParameterType_LogPointName);
                this.Add(LogParameterType.LogInterval, LogParameterTypeProxy.LogParameterType_LogInterval);
                // The public name LogPPA pairs with the driver's PostProcessingAssessment value.
                this.Add(LogParameterType.LogPPA, LogParameterTypeProxy.LogParameterType_PostProcessingAssessment);
                this.Add(LogParameterType.LogDuration, LogParameterTypeProxy.LogParameterType_LogDuration);
                this.Add(LogParameterType.LogAntennaHeight, LogParameterTypeProxy.LogParameterType_LogAntennaHeight);
                this.Add(LogParameterType.LogStartTime, LogParameterTypeProxy.LogParameterType_LogStartTime);
                this.Add(LogParameterType.LogDiagnostic, LogParameterTypeProxy.LogParameterType_LogDiagnostic);
                this.Add(LogParameterType.LogPointCode, LogParameterTypeProxy.LogParameterType_LogPointCode);
                this.Add(LogParameterType.LogFastStaticTime, LogParameterTypeProxy.LogParameterType_LogFastStaticTime);
            }
        }

        /// <summary>
        /// Converts collection of <see cref="LogParameterTypeProxy"/> to collection of <see cref="LogParameterType"/>.
        /// </summary>
        /// <param name="logParameterTypeVector">Vector of <see cref="LogParameterTypeProxy"/> elements.</param>
        /// <returns>Returns collection of <see cref="LogParameterType"/> elements.</returns>
        internal IEnumerable<LogParameterType> ConvertLogParameterTypes(IEnumerable<LogParameterTypeProxy> logParameterTypeVector)
        {
            // Select is deferred, so each driver value is mapped through LogParameterTypeMapping
            // only when the result is enumerated, and enumerating again repeats the mapping.
            return logParameterTypeVector.Select(logParameterType => MappingTable<LogParameterTypeMapping, LogParameterType, LogParameterTypeProxy>.Map.MapValueToKey(logParameterType));
        }
    }
}
