using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.FirmwareUpdate;

namespace Brimeto.Brasatec.DriverCommon.Interfaces
{
    /// <summary>
    /// Abstract base class for a BRASATEC firmware update implementation.
    /// This class can be used as a starting point for implementing the IBrasatecFirmwareUpdateBeta interface.
    /// </summary>
    public abstract class BrasatecFirmwareUpdateBaseBeta : IBrasatecFirmwareUpdateBeta
    {
        /// <summary>
        /// Backing delegate for the Progress event; it starts as null and is only replaced as a
        /// whole by the add and remove accessors, never changed in place.
        /// </summary>
        private EventHandler<ProgressEventArgs> m_Progress;

        /// <summary>
        /// Asynchronously performs a device firmware update and returns an <see cref="T:System.IAsyncResult"/> that can be 
        /// used to poll or wait for results, or both; this <see cref="T:System.IAsyncResult"/> may also be passed to 
        /// <see cref="EndFirmwareUpdate"/> to wait for the firmware update to finish. 
        /// </summary>
        /// <param name="firmwareFile">The string path to the firmware file that should be used for the firmware update.</param>
        /// <param name="callback">The <see cref="T:System.AsyncCallback"/> delegate. </param>
        /// <returns>An <see cref="T:System.IAsyncResult"/> that references the asynchronous operation.</returns>
        public virtual IAsyncResult BeginFirmwareUpdate(string firmwareFile, AsyncCallback callback)
        {
            // Forwards with a null state so both overloads share one code path, and a derived
            // class that overrides the three-argument form changes both.
            return BeginFirmwareUpdate(firmwareFile, callback, null);
        }

        /// <summary>
        /// Asynchronously performs a device firmware update and returns an <see cref="T:System.IAsyncResult"/> that can be 
        /// used to poll or wait for results, or both; this <see cref="T:System.IAsyncResult"/> may also be passed to 
        /// <see cref="EndFirmwareUpdate"/> to wait for the firmware update to finish. 
        /// </summary>
        /// <param name="firmwareFile">The string path to the firmware file that should be used for the firmware update.</param>
        /// <param name="callback">The <see cref="T:System.AsyncCallback"/> delegate.</param>
        /// <param name="state">An object that contains state information for this request.</param>
        /// <returns>An <see cref="T:System.IAsyncResult"/> that references the asynchronous operation.</returns>
        public virtual IAsyncResult BeginFirmwareUpdate(string firmwareFile, AsyncCallback callback, object state)
        {
            // The abstract FirmwareUpdate runs through AsyncHelper, so the derived class only
            // writes the blocking version and the Begin/End pair comes from here.
            return AsyncHelper.BeginMethod<string>(FirmwareUpdate, firmwareFile, callback, state);
        }

        /// <summary>
        /// Waits for the pending asynchronous firmware update to complete.
        /// </summary>
        /// <param name="asyncResult">The reference to the pending asynchronous request to finish.</param>
        public virtual void EndFirmwareUpdate(System.IAsyncResult asyncResult)
        {
            // The same asyncResult from BeginFirmwareUpdate must be passed here; the update
            // returns no value, so only completion is waited on.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// When implemented in a derived class cancels the firmware update. 
        /// </summary>
        public abstract void CancelFirmwareUpdate();

        /// <summary>
        /// Asynchronously cancels the current firmware update process.
        /// </summary>
        /// <param name="callback">The <see cref="T:System.AsyncCallback"/> delegate. </param>
        /// <param name="state">An object that contains state information for this request.</param>
        /// <returns>An <see cref="T:System.IAsyncResult"/> that references the asynchronous cancel operation.</returns>
        public virtual IAsyncResult BeginCancelFirmwareUpdate(AsyncCallback callback, object state)
        {
            // Cancelling runs in the background like the update itself, so a caller can request it
            // while an earlier Begin call is still pending.
            return AsyncHelper.BeginMethod(CancelFirmwareUpdate, callback, state);
        }

        /// <summary>
        /// Asynchronously cancels the current firmware update process.
        /// </summary>
        /// <param name="callback">The <see cref="T:System.AsyncCallback"/> delegate. </param>
        /// <returns>An <see cref="T:System.IAsyncResult"/> that references the asynchronous cancel operation.</returns>
        public virtual IAsyncResult BeginCancelFirmwareUpdate(AsyncCallback callback)
        {
            // Forwards with a null state, as the other single-callback overloads do.
            return BeginCancelFirmwareUpdate(callback, null);
        }

        /// <summary>
        /// Waits for the pending asynchronous firmware update cancel operation to complete.
        /// </summary>
        /// <param name="asyncResult">The reference to the pending asynchronous request to finish.</param>
        public virtual void EndCancelFirmwareUpdate(System.IAsyncResult asyncResult)
        {
            // Pass only a result returned by BeginCancelFirmwareUpdate; the cancel operation
            // yields no value.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Occurs when progress is reported during a firmware update for devices that attempt or allow to send progress reports.
        /// </summary>
        public virtual event EventHandler<ProgressEventArgs> Progress
        {
            // The add and remove accessors are written out by hand so that subscribing and
            // unsubscribing from several threads at once loses no handler.
            add
            {
                EventHandler<ProgressEventArgs> handler;
                // Take a snapshot of the current delegate; the loop below retries if another
                // thread replaces it first.
                EventHandler<ProgressEventArgs> previousHandler = this.m_Progress;

                do
                {
                    handler = previousHandler;
                    // Delegate.Combine builds a new delegate and leaves the snapshot untouched;
                    // combining with a null snapshot just yields value.
                    EventHandler<ProgressEventArgs> newHandler = (EventHandler<ProgressEventArgs>)Delegate.Combine(handler, value);
                    // CompareExchange stores newHandler only if m_Progress still equals the
                    // snapshot; otherwise it returns the newer delegate and the loop tries again
                    // with it.
                    previousHandler = System.Threading.Interlocked.CompareExchange(ref this.m_Progress, newHandler, handler);
                } while (previousHandler != handler);
            }

            remove
            {
                EventHandler<ProgressEventArgs> handler;
                // Same lock-free snapshot-and-retry pattern as add, so the two accessors can race
                // safely against each other.
                EventHandler<ProgressEventArgs> previousHandler = this.m_Progress;

                do
                {
                    handler = previousHandler;
                    // Delegate.Remove drops the last matching occurrence of value; removing the
                    // final handler yields null, and removing one that is not subscribed leaves
                    // the list as it was.
                    EventHandler<ProgressEventArgs> newHandler = (EventHandler<ProgressEventArgs>)Delegate.Remove(handler, value);
                    previousHandler = System.Threading.Interlocked.CompareExchange(ref this.m_Progress, newHandler, handler);
                } while (previousHandler != handler);
            }
        }
        /// <summary>
        /// Gets the type of the interface.
        /// </summary>
        /// <value>The type of the interface.</value>
        /// <returns>
        /// A <see cref="T:Brimeto.Brasatec.InterfaceType"/> value.
        /// </returns>
        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            // Fixed tag that tells callers which BRASATEC interface this object provides; derived
            // classes cannot change it because the property is not virtual.
            get { return Brimeto.Brasatec.Interfaces.InterfaceType.FirmwareUpdate; }
        }

        /// <summary>
        /// Performs a device firmware update.
        /// </summary>
        /// <param name="firmwareFile">The string path to the firmware file that should be used for the firmware update.</param>
        public abstract void FirmwareUpdate(string firmwareFile);
    }
}
