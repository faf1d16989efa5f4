/*
 * Provides an abstract base for scanner drivers that keeps the scan state and turns driver
 * callbacks into public events. Subclasses implement StartScan, StopScan, SuspendScan, ResumeScan
 * and CreateScanParameter, and the base wraps each of the four scan operations in Begin/End pairs
 * through AsyncHelper. While a scan runs, the driver reports through FireScanDataEvent,
 * FireScanStatusUpdateEvent and FireScanFileEvent, and ends it with FireScanComplete. The data and
 * progress methods move ScanningState forward from PreScan (and from Suspended for progress) and
 * drop reports once the state is NoneActive. Every change of ScanningState raises
 * ScanStateChanged.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Files;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Utilities.Point;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Scanner
{
    /// <summary>
    /// Derived classes must pass the owning sensor to the constructor and must call
    /// FireScanComplete at the end of a scan, because the base never leaves Scanning on its own.
    /// </summary>
    public abstract class BrasatecScannerBase : IBrasatecScanner
    {
        /// <summary>
        /// Used as the sender for the data, progress and file events, while ScanStateChanged uses
        /// the scanner itself as sender.
        /// </summary>
        private readonly SensorBase m_Sensor;
        /// <summary>
        /// Holds the estimate from the most recent progress report that arrived while the state was
        /// not NoneActive; it can be null.
        /// </summary>
        protected IScanEstimate LatestScanEstimate;
        /// <summary>Fired when a scan data is available.</summary>
        private EventHandler<ScanDataEventArgs> m_ScanData;
        /// <summary>Fired when the scan progress changes.</summary>
        private EventHandler<ScanProgressEventArgs> m_ScanProgress;
        /// <summary>Fired when the scan state has changed.</summary>
        private EventHandler<ScanStateChangeEventArgs> m_ScanStateChanged;
        /// <summary>Fired when a scan file is available.</summary>
        private EventHandler<ScanFileEventArgs> m_ScanFile;
        /// <summary>Indicates the current scanner scan state machine state.</summary>
        private ScanState m_ScanningState;

        /// <summary>
        /// Fired when a scan data is available.
        /// </summary>
        public virtual event EventHandler<ScanDataEventArgs> ScanData
        {
            // Adds the handler without a lock: combine with the value read, then CompareExchange
            // stores the result only if the field still holds that value, and otherwise returns
            // the newer value so the loop retries with it.
            add
            {
                EventHandler<ScanDataEventArgs> oldHandler;
                EventHandler<ScanDataEventArgs> handler = m_ScanData;
                do
                {
                    oldHandler = handler;
                    EventHandler<ScanDataEventArgs> newHandler = oldHandler + value;
                    handler = System.Threading.Interlocked.CompareExchange(ref m_ScanData, newHandler, oldHandler);
                } while (handler != oldHandler);
            }
            // Uses the same retry loop as add; subtracting a handler that is not subscribed leaves
            // the list unchanged, and removing the last one sets the field back to null.
            remove
            {
                EventHandler<ScanDataEventArgs> oldHandler;
                EventHandler<ScanDataEventArgs> handler = m_ScanData;
                do
                {
                    oldHandler = handler;
                    // ReSharper disable once DelegateSubtraction
                    EventHandler<ScanDataEventArgs> newHandler = oldHandler - value;
                    handler = System.Threading.Interlocked.CompareExchange(ref m_ScanData, newHandler, oldHandler);
                } while (handler != oldHandler);
            }
        }
        /// <summary>
        /// Fired when the scan progress changes.
        /// </summary>
        public virtual event EventHandler<ScanProgressEventArgs> ScanProgress
        {
            // Same lock-free compare-and-swap subscription as ScanData, on the progress handler
            // field.
            add
            {
                EventHandler<ScanProgressEventArgs> oldHandler;
                EventHandler<ScanProgressEventArgs> handler = m_ScanProgress;
                do
                {
                    oldHandler = handler;
                    EventHandler<ScanProgressEventArgs> newHandler = oldHandler + value;
                    handler = System.Threading.Interlocked.CompareExchange(ref m_ScanProgress, newHandler, oldHandler);
                } while (handler != oldHandler);
            }
            remove
            {
                EventHandler<ScanProgressEventArgs> oldHandler;
                EventHandler<ScanProgressEventArgs> handler = m_ScanProgress;
                do
                {
                    oldHandler = handler;
                    // ReSharper disable once DelegateSubtraction
                    EventHandler<ScanProgressEventArgs> newHandler = oldHandler - value;
                    handler = System.Threading.Interlocked.CompareExchange(ref m_ScanProgress, newHandler, oldHandler);
                } while (handler != oldHandler);
            }
        }
        /// <summary>
        /// Fired when the scan state has changed.
        /// </summary>
        public virtual event EventHandler<ScanStateChangeEventArgs> ScanStateChanged
        {
            // Same lock-free subscription pattern; these handlers run synchronously inside the
            // ScanningState setter.
            add
            {
                EventHandler<ScanStateChangeEventArgs> oldHandler;
                EventHandler<ScanStateChangeEventArgs> handler = m_ScanStateChanged;
                do
                {
                    oldHandler = handler;
                    EventHandler<ScanStateChangeEventArgs> newHandler = oldHandler + value;
                    handler = System.Threading.Interlocked.CompareExchange(ref m_ScanStateChanged, newHandler, oldHandler);
                } while (handler != oldHandler);
            }
            remove
            {
                EventHandler<ScanStateChangeEventArgs> oldHandler;
                EventHandler<ScanStateChangeEventArgs> handler = m_ScanStateChanged;
                do
                {
                    oldHandler = handler;
                    // ReSharper disable once DelegateSubtraction
                    EventHandler<ScanStateChangeEventArgs> newHandler = oldHandler - value;
                    handler = System.Threading.Interlocked.CompareExchange(ref m_ScanStateChanged, newHandler, oldHandler);
                } while (handler != oldHandler);
            }
        }

        /// <summary>
        /// Fired when a scan file is available.
        /// </summary>
        public virtual event EventHandler<ScanFileEventArgs> ScanFile
        {
            // Same lock-free subscription pattern, on the scan file handler field.
            add
            {
                EventHandler<ScanFileEventArgs> oldHandler;
                EventHandler<ScanFileEventArgs> handler = m_ScanFile;
                do
                {
                    oldHandler = handler;
                    EventHandler<ScanFileEventArgs> newHandler = oldHandler + value;
                    handler = System.Threading.Interlocked.CompareExchange(ref m_ScanFile, newHandler, oldHandler);
                } while (handler != oldHandler);
            }
            remove
            {
                EventHandler<ScanFileEventArgs> oldHandler;
                EventHandler<ScanFileEventArgs> handler = m_ScanFile;
                do
                {
                    oldHandler = handler;
                    // ReSharper disable once DelegateSubtraction
                    EventHandler<ScanFileEventArgs> newHandler = oldHandler - value;
                    handler = System.Threading.Interlocked.CompareExchange(ref m_ScanFile, newHandler, oldHandler);
                } while (handler != oldHandler);
            }
        }

        /// <summary>Indicates the current scanner state</summary>
        public virtual ScanState ScanningState
        {
            get { return m_ScanningState; }
            // Assigning the current value does nothing, so subscribers only see real transitions.
            protected set
            {
                if (value == m_ScanningState)
                    return;

                m_ScanningState = value;

                // raise the ScanStateChanged event
                EventHandler<ScanStateChangeEventArgs> handler = m_ScanStateChanged;
                // The handler was copied to a local first, so a concurrent unsubscribe between the
                // null check and the call cannot cause a null invocation; handlers run on the
                // thread that set the state.
                if (handler != null)
                    handler(this, new ScanStateChangeEventArgs(m_ScanningState));
            }
        }

        /// <summary>
        /// Updates the ScanningState at the end of a scan.
        /// </summary>
        protected void FireScanComplete()
        {
            // Only a scan that was Stopping ends as ScanComplete; from any other state, for
            // example Scanning or Suspended, the scan ends as NoneActive.
            ScanningState = ScanningState == ScanState.Stopping ? ScanState.ScanComplete : ScanState.NoneActive;
        }

        /// <summary>
        /// Fires <see cref="E:ScanData"/> event
        /// </summary>
        /// <param name="format">Format type.</param>
        public virtual void FireScanDataEvent(IEnumerable<I3DPoint> pointSet, PointFormatType format)
        {
            // The first data batch during PreScan promotes the state to Scanning and raises
            // ScanStateChanged before the data event fires.
            switch (ScanningState)
            {
                case ScanState.PreScan:
                    ScanningState = ScanState.Scanning;
                    break;
            }
            // This check runs after the promotion, so a batch that arrives in PreScan is still
            // delivered; batches that arrive once the scanner is NoneActive are dropped silently.
            if (ScanningState == ScanState.NoneActive)
            {
                return;
            }

            // raise the Scan event
            EventHandler<ScanDataEventArgs> handler = m_ScanData;
            // Unlike the progress method, this does not check for Suspended, so data that arrives
            // while Suspended is still delivered.
            if (handler != null)
                handler(m_Sensor, new ScanDataEventArgs(pointSet, format));
        }

        /// <summary>Fires the scan file event with the scan file</summary>
        protected void FireScanFileEvent(IFileInfo fileInfo)
        {
            // raise the Scan event
            EventHandler<ScanFileEventArgs> handler = m_ScanFile;
            // No state check here, so a file is reported even when the scanner is NoneActive.
            if (handler != null)
                handler(m_Sensor, new ScanFileEventArgs(fileInfo));
        }

        /// <summary>
        /// Fires the scan status update event.
        /// </summary>
        /// <param name="percentage">The percent complete</param>
        public virtual void FireScanStatusUpdateEvent(IScanEstimate scanEstimate, double percentage)
        {
            // Only progress above zero promotes the state: 0.0 while Suspended stays Suspended,
            // while 5.0 moves PreScan or Suspended to Scanning.
            if (percentage > double.Epsilon)
            {
                switch (ScanningState)
                {
                    case ScanState.PreScan:
                    case ScanState.Suspended:
                        ScanningState = ScanState.Scanning;
                        break;
                }
            }

            // When NoneActive, the estimate is not stored and no progress event fires.
            if (ScanningState == ScanState.NoneActive)
                return;

            // Stored before the event, even when it is null, so it replaces any earlier estimate.
            LatestScanEstimate = scanEstimate;

            // Raise the ScanProgress event
            EventHandler<ScanProgressEventArgs> handler = m_ScanProgress;
            // Picks the constructor by whether an estimate is present, so subscribers get a
            // percentage-only event when it is null.
            if (handler != null)
                handler(m_Sensor,
                        scanEstimate != null
                            ? new ScanProgressEventArgs(scanEstimate, percentage)
                            : new ScanProgressEventArgs(percentage));
        }

        /// <summary>
        /// Abstract scan operations; these run directly, or from the matching Begin method through
        /// AsyncHelper.
        /// </summary>
        public abstract void StartScan(IScanParameter scanParameter);

        public abstract void StopScan();

        public abstract void SuspendScan();

        public abstract void ResumeScan();

        /// <summary>
        /// Passes StartScan and its parameter to AsyncHelper.BeginMethod, following the Begin/End
        /// pattern, so the returned IAsyncResult must later go to EndStartScan.
        /// </summary>
        public virtual IAsyncResult BeginStartScan(IScanParameter scanParameter, AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(StartScan, scanParameter, callback, state);
        }

        /// <summary>
        /// Convenience overload with no state object.
        /// </summary>
        public virtual IAsyncResult BeginStartScan(IScanParameter scanParameter, AsyncCallback callback)
        {
            return BeginStartScan(scanParameter, callback, null);
        }

        /// <summary>
        /// Hands the IAsyncResult from BeginStartScan to AsyncHelper.EndMethod.
        /// </summary>
        public virtual void EndStartScan(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Same Begin/End wrapping as for starting, but StopScan takes no parameter.
        /// </summary>
        public virtual IAsyncResult BeginStopScan(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(StopScan, callback, state);
        }

        public virtual IAsyncResult BeginStopScan(AsyncCallback callback)
        {
            return BeginStopScan(callback, null);
        }

        public virtual void EndStopScan(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Same Begin/End wrapping, around SuspendScan.
        /// </summary>
        public virtual IAsyncResult BeginSuspendScan(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(SuspendScan, callback, state);
        }

        public virtual IAsyncResult BeginSuspendScan(AsyncCallback callback)
        {
            return BeginSuspendScan(callback, null);
        }

        public virtual void EndSuspendScan(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Same Begin/End wrapping, around ResumeScan.
        /// </summary>
        public virtual IAsyncResult BeginResumeScan(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(ResumeScan, callback, state);
        }

        public virtual IAsyncResult BeginResumeScan(AsyncCallback callback)
        {
            return BeginResumeScan(callback, null);
        }

        public virtual void EndResumeScan(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Subclasses return the parameter object that callers fill in and pass to StartScan or
        /// BeginStartScan.
        /// </summary>
        public abstract IScanParameter CreateScanParameter();

        /// <summary>
        /// The sensor is stored without a check; if it is null, the data, progress and file events
        /// are raised with a null sender.
        /// </summary>
        protected BrasatecScannerBase(SensorBase sensor)
        {
            m_Sensor = sensor;
        }

        /// <summary>
        /// Not virtual, so every subclass reports InterfaceTypeScanner.Scanner.
        /// </summary>
        public Brasatec.InterfaceType InterfaceType { get { return InterfaceTypeScanner.Scanner; } }
    }
}
