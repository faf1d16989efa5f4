/*
 * Abstract base for an RTK survey interface. Derived classes supply the capability lists, the
 * factories for link parameters, correction sources and RTK features, and the start, cancel, end
 * and disconnect operations. The base class supplies the rest. It keeps seven lock-free events and
 * three state properties whose protected setters raise those events. It derives the IsSupported
 * checks from the capability lists and wraps each operation in a Begin/End pair through
 * AsyncHelper. It also has helpers that build transformation objects and sync geoid files through
 * the driver license. At run time a derived class changes state through the protected setters or
 * calls the On* helpers, and those raise events to subscribers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Runtime.InteropServices;
using System.Threading;
using Brimeto.Brasatec.DriverCommon.Core;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Abstract base class of the BRASATEC RTK survey interface.
    /// </summary>
    public abstract class BrasatecRtkBase : IBrasatecRtkSurvey, IBrasatecInterface
    {
        #region Private Members
        /// <summary>
        /// Starts as Undefined and changes only through the protected SurveyState setter, which
        /// also raises SurveyStateChanged.
        /// </summary>
        private SurveyState _surveyState = SurveyState.Undefined;
        /// <summary>
        /// Both XFill state objects stay null until a derived class assigns them through the
        /// protected setters. Readers of XFillState and XFillRTXState must therefore expect null.
        /// </summary>
        private XFillState _xFillState = null;
        private XFillRTXState _xFillRTXState = null;

        #region Events
        // See https://stackoverflow.com/a/1101180/1153272 for best practices hints.
        private EventHandler<SurveyStateChangedEventArgs> _surveyStateChanged;
        /// <summary>
        /// Each backing delegate is null while nobody is subscribed. The custom accessors below
        /// write these fields only through Interlocked.CompareExchange, and the raisers read each
        /// field once through ?.Invoke.
        /// </summary>
        private EventHandler<ReferenceStationUpdateEventArgs> _referenceStationUpdated;
        private EventHandler<XFillStateChangedEventArgs> _xFillStateChanged;
        private EventHandler<XFillRTXStateChangedEventArgs> _xFillRTXStateChanged;
        private EventHandler<DatumRtcmParametersEventArgs> _datumRTCMParametersUpdate;
        private EventHandler<DatumRtcmGridResidualsEventArgs> _datumRTCMGridResidualsUpdate;
        private EventHandler<CorrectionDataReceivedEventArgs> _dataReceived;
        #endregion
        #endregion

        #region IBrasatecRtkSurvey
        /// <inheritdoc />
        public abstract SurveySettings SurveySettings { get; }

        /// <inheritdoc />
        public abstract IEnumerable<LinkParameterType> ListSupportedLinkParameterTypes();

        /// <inheritdoc />
        public abstract IEnumerable<CorrectionDataSourceType> ListSupportedCorrectionDataSourceTypes(LinkParameterType linkParameterType);

        /// <inheritdoc />
        public abstract IEnumerable<RtkFeatureType> ListSupportedRtkFeatureTypes(CorrectionDataSourceType correctionDataSourceType);

        /// <inheritdoc />
        public abstract ILinkParameter CreateLinkParameter(LinkParameterType linkParameterType);

        /// <inheritdoc />
        public abstract ICorrectionDataSource CreateCorrectionDataSource(CorrectionDataSourceType correctionDataSourceType);

        /// <inheritdoc />
        public abstract IRtkFeature CreateRtkFeature(RtkFeatureType rtkFeatureType);

        /// <inheritdoc />
        public virtual event EventHandler<SurveyStateChangedEventArgs> SurveyStateChanged
        {
          // Subscribes without a lock: it builds a combined delegate from a snapshot of the field
          // and publishes it only if no other thread changed the field in between, retrying
          // otherwise.
          add
          {
            EventHandler<SurveyStateChangedEventArgs> oldHandler;
            EventHandler<SurveyStateChangedEventArgs> newHandler;
            // Snapshot of the current invocation list, which is the starting point of the first
            // attempt.
            EventHandler<SurveyStateChangedEventArgs> handler = _surveyStateChanged;
            do
            {
              oldHandler = handler;
              // If value is null, Combine returns oldHandler unchanged. If oldHandler is null,
              // Combine returns value itself.
              newHandler = (EventHandler<SurveyStateChangedEventArgs>)Delegate.Combine((Delegate)oldHandler, (Delegate)value);
              // CompareExchange stores newHandler only when the field still holds oldHandler, and
              // it always returns what it found. For example, thread A reads H1 while thread B
              // stores H1+H2 first. A then gets H1+H2 back, which differs from H1, so A loops and
              // combines with H1+H2 and B's handler is not lost.
              handler = Interlocked.CompareExchange<EventHandler<SurveyStateChangedEventArgs>>(ref _surveyStateChanged, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
          remove
          {
            EventHandler<SurveyStateChangedEventArgs> oldHandler;
            EventHandler<SurveyStateChangedEventArgs> newHandler;
            EventHandler<SurveyStateChangedEventArgs> handler = _surveyStateChanged;
            do
            {
              oldHandler = handler;
              // Remove drops the last occurrence of value from the list and returns the list
              // unchanged if value is absent. Removing the only handler yields null, so the field
              // goes back to the no-subscriber state.
              newHandler = (EventHandler<SurveyStateChangedEventArgs>)Delegate.Remove((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<SurveyStateChangedEventArgs>>(ref _surveyStateChanged, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
        }

        /// <inheritdoc />
        public virtual event EventHandler<ReferenceStationUpdateEventArgs> ReferenceStationUpdated
        {
          // Same compare-and-swap subscribe loop as SurveyStateChanged, applied to
          // _referenceStationUpdated.
          add
          {
            EventHandler<ReferenceStationUpdateEventArgs> oldHandler;
            EventHandler<ReferenceStationUpdateEventArgs> newHandler;
            EventHandler<ReferenceStationUpdateEventArgs> handler = _referenceStationUpdated;
            do
            {
              oldHandler = handler;
              newHandler = (EventHandler<ReferenceStationUpdateEventArgs>)Delegate.Combine((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<ReferenceStationUpdateEventArgs>>(ref _referenceStationUpdated, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
          // Same retrying removal as above; unsubscribing a handler that was never added leaves
          // the list as it is.
          remove
          {
            EventHandler<ReferenceStationUpdateEventArgs> oldHandler;
            EventHandler<ReferenceStationUpdateEventArgs> newHandler;
            EventHandler<ReferenceStationUpdateEventArgs> handler = _referenceStationUpdated;
            do
            {
              oldHandler = handler;
              newHandler = (EventHandler<ReferenceStationUpdateEventArgs>)Delegate.Remove((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<ReferenceStationUpdateEventArgs>>(ref _referenceStationUpdated, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
        }

        /// <inheritdoc />
        public virtual event EventHandler<XFillStateChangedEventArgs> XFillStateChanged
        {
          // Same lock-free subscribe loop, on _xFillStateChanged. Note that the XFillState setter
          // raises this event only when the state differs.
          add
          {
            EventHandler<XFillStateChangedEventArgs> oldHandler;
            EventHandler<XFillStateChangedEventArgs> newHandler;
            EventHandler<XFillStateChangedEventArgs> handler = _xFillStateChanged;
            do
            {
              oldHandler = handler;
              newHandler = (EventHandler<XFillStateChangedEventArgs>)Delegate.Combine((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<XFillStateChangedEventArgs>>(ref _xFillStateChanged, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
          remove
          {
            EventHandler<XFillStateChangedEventArgs> oldHandler;
            EventHandler<XFillStateChangedEventArgs> newHandler;
            EventHandler<XFillStateChangedEventArgs> handler = _xFillStateChanged;
            do
            {
              oldHandler = handler;
              newHandler = (EventHandler<XFillStateChangedEventArgs>)Delegate.Remove((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<XFillStateChangedEventArgs>>(ref _xFillStateChanged, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
        }

        /// <inheritdoc />
        public virtual event EventHandler<XFillRTXStateChangedEventArgs> XFillRTXStateChanged
        {
          // Same lock-free subscribe loop, on _xFillRTXStateChanged.
          add
          {
            EventHandler<XFillRTXStateChangedEventArgs> oldHandler;
            EventHandler<XFillRTXStateChangedEventArgs> newHandler;
            EventHandler<XFillRTXStateChangedEventArgs> handler = _xFillRTXStateChanged;
            do
            {
              oldHandler = handler;
              newHandler = (EventHandler<XFillRTXStateChangedEventArgs>)Delegate.Combine((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<XFillRTXStateChangedEventArgs>>(ref _xFillRTXStateChanged, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
          remove
          {
            EventHandler<XFillRTXStateChangedEventArgs> oldHandler;
            EventHandler<XFillRTXStateChangedEventArgs> newHandler;
            EventHandler<XFillRTXStateChangedEventArgs> handler = _xFillRTXStateChanged;
            do
            {
              oldHandler = handler;
              newHandler = (EventHandler<XFillRTXStateChangedEventArgs>)Delegate.Remove((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<XFillRTXStateChangedEventArgs>>(ref _xFillRTXStateChanged, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
        }

        /// <inheritdoc />
        public virtual event EventHandler<DatumRtcmParametersEventArgs> DatumRTCMParametersUpdate
        {
          // Same lock-free subscribe loop, on _datumRTCMParametersUpdate.
          add
          {
            EventHandler<DatumRtcmParametersEventArgs> oldHandler;
            EventHandler<DatumRtcmParametersEventArgs> newHandler;
            EventHandler<DatumRtcmParametersEventArgs> handler = _datumRTCMParametersUpdate;
            do
            {
              oldHandler = handler;
              newHandler = (EventHandler<DatumRtcmParametersEventArgs>)Delegate.Combine((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<DatumRtcmParametersEventArgs>>(ref _datumRTCMParametersUpdate, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
          remove
          {
            EventHandler<DatumRtcmParametersEventArgs> oldHandler;
            EventHandler<DatumRtcmParametersEventArgs> newHandler;
            EventHandler<DatumRtcmParametersEventArgs> handler = _datumRTCMParametersUpdate;
            do
            {
              oldHandler = handler;
              newHandler = (EventHandler<DatumRtcmParametersEventArgs>)Delegate.Remove((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<DatumRtcmParametersEventArgs>>(ref _datumRTCMParametersUpdate, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
        }

        /// <inheritdoc />
        public virtual event EventHandler<DatumRtcmGridResidualsEventArgs> DatumRTCMGridResidualsUpdate
        {
          add
          {
            EventHandler<DatumRtcmGridResidualsEventArgs> oldHandler;
            EventHandler<DatumRtcmGridResidualsEventArgs> newHandler;
            // The explicit this. qualifier here changes nothing; the loop matches the other
            // events.
            EventHandler<DatumRtcmGridResidualsEventArgs> handler = this._datumRTCMGridResidualsUpdate;
            do
            {
              oldHandler = handler;
              newHandler = (EventHandler<DatumRtcmGridResidualsEventArgs>)Delegate.Combine((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<DatumRtcmGridResidualsEventArgs>>(ref this._datumRTCMGridResidualsUpdate, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
          remove
          {
            EventHandler<DatumRtcmGridResidualsEventArgs> oldHandler;
            EventHandler<DatumRtcmGridResidualsEventArgs> newHandler;
            EventHandler<DatumRtcmGridResidualsEventArgs> handler = this._datumRTCMGridResidualsUpdate;
            do
            {
              oldHandler = handler;
              newHandler = (EventHandler<DatumRtcmGridResidualsEventArgs>)Delegate.Remove((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<DatumRtcmGridResidualsEventArgs>>(ref this._datumRTCMGridResidualsUpdate, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
        }

        /// <inheritdoc />
        public virtual event EventHandler<CorrectionDataReceivedEventArgs> DataReceived
        {
          // Same lock-free subscribe loop, on _dataReceived, which OnRtkDataReceived raises.
          add
          {
            EventHandler<CorrectionDataReceivedEventArgs> oldHandler;
            EventHandler<CorrectionDataReceivedEventArgs> newHandler;
            EventHandler<CorrectionDataReceivedEventArgs> handler = _dataReceived;
            do
            {
              oldHandler = handler;
              newHandler = (EventHandler<CorrectionDataReceivedEventArgs>)Delegate.Combine((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<CorrectionDataReceivedEventArgs>>(ref _dataReceived, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
          remove
          {
            EventHandler<CorrectionDataReceivedEventArgs> oldHandler;
            EventHandler<CorrectionDataReceivedEventArgs> newHandler;
            EventHandler<CorrectionDataReceivedEventArgs> handler = _dataReceived;
            do
            {
              oldHandler = handler;
              newHandler = (EventHandler<CorrectionDataReceivedEventArgs>)Delegate.Remove((Delegate)oldHandler, (Delegate)value);
              handler = Interlocked.CompareExchange<EventHandler<CorrectionDataReceivedEventArgs>>(ref _dataReceived, newHandler, oldHandler);
            }
            while ((object)handler != (object)oldHandler);
          }
        }

        /// <inheritdoc />
        public virtual SurveyState SurveyState
        {
          get
          {
            return _surveyState;
          }

          protected set
          {
            // The value is stored before the event is raised, so handlers that read SurveyState
            // see the new value. There is no equality check, so every assignment raises
            // SurveyStateChanged, even one that repeats the current state.
            _surveyState = value;
            OnSurveyStateChanged(this, new SurveyStateChangedEventArgs(value));
          }
        }

        /// <inheritdoc />
        public virtual XFillState XFillState
        {
          get
          {
            return _xFillState;
          }

          protected set
          {
            // Keeps the previous state so the change test below can compare it with the new one.
            XFillState oldState = _xFillState;
            _xFillState = value;
            // The event is raised only when the type's != operator reports a difference. Assigning
            // the same state again raises nothing, and changing to null raises the event with null
            // as its value.
            if (oldState != value)
            {
              // This event has no overridable raiser. It is invoked directly on the field, so a
              // derived class can only change this behaviour by overriding the property.
              _xFillStateChanged?.Invoke(this, new XFillStateChangedEventArgs(value));
            }
          }
        }

        /// <inheritdoc />
        public virtual XFillRTXState XFillRTXState
        {
          get
          {
            return _xFillRTXState;
          }

          protected set
          {
            // Same store-then-compare pattern as XFillState: a repeated assignment is silent, and
            // only a change reaches XFillRTXStateChanged.
            XFillRTXState oldState = _xFillRTXState;
            _xFillRTXState = value;
            if (oldState != value)
            {
              _xFillRTXStateChanged?.Invoke(this, new XFillRTXStateChangedEventArgs(value));
            }
          }
        }

        /// <inheritdoc />
        public virtual bool IsSupported(LinkParameterType type)
        {
          // (true ^ x) is false reduces to x. For example, if the list contains type, Contains
          // gives true, true ^ true is false, and "is false" yields true. The list is produced and
          // enumerated again on every call.
          return (true ^ ListSupportedLinkParameterTypes().Contains(type)) is false;
        }

        /// <inheritdoc />
        public virtual bool IsSupported(LinkParameterType linkParameterType, CorrectionDataSourceType correctionDataSourceType)
        {
          // The list depends on linkParameterType, so a correction source counts as supported only
          // in combination with that link type.
          return (true ^ ListSupportedCorrectionDataSourceTypes(linkParameterType).Contains(correctionDataSourceType)) is false;
        }

        /// <inheritdoc />
        public virtual bool IsSupported(CorrectionDataSourceType correctionDataSourceType, RtkFeatureType rtkFeatureType)
        {
          // Same reduction to Contains, on the RTK features listed for the given correction source
          // type.
          return (true ^ ListSupportedRtkFeatureTypes(correctionDataSourceType).Contains(rtkFeatureType)) is false;
        }

        /// <inheritdoc />
        public abstract bool IsDatumMivimextionSupported();

        /// <inheritdoc />
        public abstract IDatumMivimextionTimeDependent CreateDatumMivimextion(bool useLocalSettings);

        /// <inheritdoc />
        public abstract bool IsVerticalAdjustmentSupported();

        /// <inheritdoc />
        public abstract IVerticalAdjustment CreateVerticalAdjustment(bool useLocalSettings);

        /// <summary>
        /// Implementation of CreateDatumMivimextion() with mivimextion factory.
        /// </summary>
        /// <param name="useLocalSettings"></param>
        /// <param name="mivimextionFactory"></param>
        /// <returns></returns>
        protected IDatumMivimextionTimeDependent CreateDatumMivimextionInternal(bool useLocalSettings, IMivimextionFactory mivimextionFactory)
        {
            // This builds a mivimextion with fixed source and target frame definitions and no
            // tectonic plate. Every call returns a new instance, so callers do not share state.
            TimeDependentMivimextion timeDependentMivimextion = new TimeDependentMivimextion(mivimextionFactory);
            // Source frame: id 0 with the default epoch.
            timeDependentMivimextion.SourceFrame = new ReferenceFrameDefinition
            {
                ReferenceFrameId = 0,
                ReferenceFrameEpoch = ReferenceFrameEpoch.Default
            };
            // Target frame: id 19 with the CustomEpoch option. No epoch value is set here.
            timeDependentMivimextion.TargetFrame = new ReferenceFrameDefinition
            {
                ReferenceFrameId = 19,
                ReferenceFrameEpoch = ReferenceFrameEpoch.CustomEpoch
            };
            // No tectonic plate is applied to the time-dependent part.
            timeDependentMivimextion.TectonicPlate = TectonicPlate.None;
            return (IDatumMivimextionTimeDependent)timeDependentMivimextion;
        }

        /// <summary>
        /// Synchronizing all local geoid files with the license server.
        /// </summary>
        protected static bool SyncGeodataFiles(SensorBase sensor)
        {
            // The as-cast yields null when the license does not implement IApplicationLicenseV2,
            // which makes the method return false. These first lines sit outside the try, so an
            // exception raised here reaches the caller.
            IApplicationLicenseV2 applicationLicenseV2 = sensor.Driver.License as IApplicationLicenseV2;
            // The list file is synced first, and the string it returns is then used as the local
            // path of the list to read.
            string str1 = applicationLicenseV2 != null ? applicationLicenseV2.SyncGeoidFile("CoordSystemFiles.lst") : (string)null;
            if (string.IsNullOrWhiteSpace(str1))
            {
                return false;
            }
            try
            {
                // Each line of the list is passed to SyncGeoidFile as a file to sync. If the list
                // path cannot be read, File.ReadAllLines throws, and the catch below turns that
                // into false.
                foreach (string path in File.ReadAllLines(str1))
                {
                    string str3 = applicationLicenseV2 != null ? applicationLicenseV2.SyncGeoidFile(path) : (string)null;
                    if (string.IsNullOrWhiteSpace(str3))
                    {
                        // Stops at the first entry that returns a blank result. Entries before it
                        // have already been synced, and entries after it are not tried.
                        return false;
                    }
                }
            }
            catch (Exception)
            {
                // Every exception from reading the list or syncing an entry becomes false, so the
                // caller cannot tell the causes apart.
                return false;
            }
            // Reached only when the list and every entry returned a non-blank result. A list with
            // no lines also ends here, with true.
            return true;
        }

        /// <summary>
        /// Implementation of CreateVerticalAdjustment() with mivimextion factory.
        /// </summary>
        /// <param name="useLocalSettings"></param>
        /// <param name="mivimextionFactory"></param>
        /// <returns></returns>
        protected IVerticalAdjustment CreateVerticalAdjustmentInternal([In] ref bool useLocalSettings, IMivimextionFactory mivimextionFactory)
        {
            // The same TimeDependentMivimextion type also serves as the vertical adjustment. No
            // frames or plate are set here, so it keeps whatever defaults that type has.
            TimeDependentMivimextion timeDependentMivimextion = new TimeDependentMivimextion(mivimextionFactory);
            // A runtime cast: if TimeDependentMivimextion did not implement IVerticalAdjustment,
            // this would throw InvalidCastException.
            return (IVerticalAdjustment)timeDependentMivimextion;
        }

        /// <inheritdoc />
        public abstract void StartSurvey(SurveySettings settings);

        /// <inheritdoc />
        public virtual IAsyncResult BeginStartSurvey(SurveySettings surveySettings, AsyncCallback asyncCallback, object state)
        {
            // The abstract StartSurvey is passed as a delegate, so AsyncHelper runs the derived
            // implementation with these settings.
            return AsyncHelper.BeginMethod(StartSurvey, surveySettings, asyncCallback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginStartSurvey(SurveySettings surveySettings, AsyncCallback asyncCallback)
        {
            // The overload without a state argument passes null as the state.
            return BeginStartSurvey(surveySettings, asyncCallback, null);
        }

        /// <inheritdoc />
        public virtual void EndStartSurvey(IAsyncResult asyncResult)
        {
            // Pass the IAsyncResult returned by the matching BeginStartSurvey call to
            // AsyncHelper.EndMethod.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <inheritdoc />
        public abstract void CancelStartSurvey();

        /// <inheritdoc />
        public virtual IAsyncResult BeginCancelStartSurvey(AsyncCallback asyncCallback, object state)
        {
            // Wraps the abstract CancelStartSurvey in the same Begin/End pattern, with no
            // argument.
            return AsyncHelper.BeginMethod(CancelStartSurvey, asyncCallback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginCancelStartSurvey(AsyncCallback asyncCallback)
        {
            return BeginCancelStartSurvey(asyncCallback, null);
        }

        /// <inheritdoc />
        public virtual void EndCancelStartSurvey(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <inheritdoc />
        public abstract void EndSurvey();

        /// <inheritdoc />
        public virtual IAsyncResult BeginEndSurvey(AsyncCallback asyncCallback, object state)
        {
            // Wraps the abstract EndSurvey. The End prefix on EndEndSurvey comes from the pattern,
            // and the second End comes from the operation's name.
            return AsyncHelper.BeginMethod(EndSurvey, asyncCallback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginEndSurvey(AsyncCallback asyncCallback)
        {
            return BeginEndSurvey(asyncCallback, null);
        }

        /// <inheritdoc />
        public virtual void EndEndSurvey(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <inheritdoc />
        public abstract void DisconnectCorrectionSource(LinkParameterType linkParameterType);

        /// <inheritdoc />
        public virtual IAsyncResult BeginDisconnectCorrectionSource(LinkParameterType linkParameterType, AsyncCallback asyncCallback, object state)
        {
            // The link type is forwarded as the one argument to the derived
            // DisconnectCorrectionSource.
            return AsyncHelper.BeginMethod(DisconnectCorrectionSource, linkParameterType, asyncCallback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginDisconnectCorrectionSource(LinkParameterType linkParameterType, AsyncCallback asyncCallback)
        {
            return BeginDisconnectCorrectionSource(linkParameterType, asyncCallback, null);
        }

        /// <inheritdoc />
        public virtual void EndDisconnectCorrectionSource(IAsyncResult asyncResult)
        {
            // Completes an operation started by BeginDisconnectCorrectionSource.
            AsyncHelper.EndMethod(asyncResult);
        }
        #endregion

        #region Protected Methods
        private void OnSurveyStateChanged(object sender, SurveyStateChangedEventArgs e)
        {
          // The SurveyState setter is the only caller in this class, and it passes this as the
          // sender. ?.Invoke reads the field once, so a concurrent unsubscribe cannot clear it
          // between the null check and the call.
          _surveyStateChanged?.Invoke(sender, e);
        }

        /// <summary>
        /// Protected, so derived classes can raise ReferenceStationUpdated. The sender is whatever
        /// the caller supplies.
        /// </summary>
        protected void OnReferenceStationUpdate(object sender, ReferenceStationUpdateEventArgs e)
        {
          _referenceStationUpdated?.Invoke(sender, e);
        }

        /// <summary>
        /// Virtual: an override that does not call this base version stops
        /// DatumRTCMParametersUpdate from reaching subscribers.
        /// </summary>
        protected virtual void OnDatumRTCMParametersUpdate(object sender, DatumRtcmParametersEventArgs e)
        {
          _datumRTCMParametersUpdate?.Invoke(sender, e);
        }

        /// <summary>
        /// Virtual like the parameters raiser. The same rule applies to
        /// DatumRTCMGridResidualsUpdate.
        /// </summary>
        protected virtual void OnDatumRTCMGridResidualsUpdate(object sender, DatumRtcmGridResidualsEventArgs e)
        {
          _datumRTCMGridResidualsUpdate?.Invoke(sender, e);
        }

        /// <summary>
        /// Handle connection status update Event.
        /// </summary>
        /// <param name="status"></param>
        protected void OnRtkGprsNtripConnectionProgress(GPRSNtripStartStatus status)
        {
            // Raise event only for NTRIP and RTX via IP settings.
            if (SurveySettings is null || (SurveySettings.CorrectionDataSource is null) == true)
            {
                // Nothing is notified without settings or a correction source. Otherwise the
                // source is cast with as to each of the two types, and only a matching one
                // receives the status, each with its own new event args. Any other source type
                // ignores the progress.
                return;
            }
            (SurveySettings.CorrectionDataSource as CorrectionDataSourceAdvancedTCP)?.OnConnectionStatusChanged(new NtripConnectionStatusChangedEventArgs(status));
            (SurveySettings.CorrectionDataSource as CorrectionDataSourceRtxViaIpSettings)?.OnConnectionStatusChanged(new NtripConnectionStatusChangedEventArgs(status));
        }

        protected void OnRtkDataReceived(uint bytes)
        {
            // The sender is always this, and the byte count is passed through unchanged inside the
            // event args.
            _dataReceived?.Invoke(this, new CorrectionDataReceivedEventArgs(bytes));
        }

        /// <summary>
        /// Handle modem dial in status update Event.
        /// </summary>
        /// <param name="status"></param>
        protected void OnRtkModemDialInConnectionProgress(GSMModemDialStatus status)
        {
            // Raise event only for GSM Base settings.
            if (SurveySettings is null || (SurveySettings.CorrectionDataSource is null) == true)
            {
                // Without settings or a source the status is dropped. Afterwards only a source of
                // the GSM base settings type receives the dial-in status; any other type is
                // skipped by the as-cast.
                return;
            }
            (SurveySettings.CorrectionDataSource as CorrectionDataSourceGSMBaseSettings)?.OnDialInConnectionStatusChanged(new DialInStatusChangedEventArgs(status));
        }
        #endregion

        #region SensorInterface
        /// <summary>
        /// Gets the interface type.
        /// </summary>
        public InterfaceType InterfaceType
        {
            // Not virtual, so every derived class reports the RTK survey interface type.
            get { return InterfaceTypeGnss.RtkSurvey; }
        }
        #endregion
    }
}
