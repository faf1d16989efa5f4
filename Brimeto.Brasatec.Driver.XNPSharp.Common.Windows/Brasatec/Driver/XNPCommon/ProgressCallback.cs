/*
 * Lets a running connection attempt be cancelled from elsewhere. RequestCancelation raises a flag
 * that the work polls through ThrowIfCanceled, and it also runs every registered cancel delegate.
 * Reset clears only the flag, so registered delegates stay until they are removed.
 */
using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Driver.XNPCommon
{
    internal class ProgressCallback
    {
        #region Properties

        public bool IsCancelationRequested { get; private set; }

        #endregion

        #region Cancelation State
        public void ThrowIfCanceled()
        {
            if (IsCancelationRequested)
            {
                throw new OperationCanceledException("Connection has been canceled.");
            }
        }
        public void Reset()
        {
            IsCancelationRequested = false;
        }
        #endregion
        #region Public API
        public void RequestCancelation()
        {
            IsCancelationRequested = true;

            List<Action> cancelDelegates;
            lock (_lock)
            {
                // The copy lets a delegate add or remove delegates while it runs without a
                // deadlock and without changing the list being enumerated.
                cancelDelegates = new List<Action>(_cancelDelegates);
            }

            // avoid holding the lock when calling
            // delegate functions
            foreach (var action in cancelDelegates)
            {
                // Delegates run on the calling thread in registration order; one that throws stops
                // the rest.
                action();
            }
        }

        public void AddCancelDelegate(Action action)
        {
            lock (_lock)
            {
                _cancelDelegates.Add(action);
            }
        }

        public void RemoveCancelDelegate(Action action)
        {
            lock (_lock)
            {
                // Removes only the first matching entry, so an action added twice must be removed
                // twice.
                _cancelDelegates.Remove(action);
            }
        }
        #endregion

        #region Private Members
        /// <summary>
        /// Lock object to protect cancel delegate list
        /// </summary>
        private readonly object _lock = new object();

        private readonly List<Action> _cancelDelegates = new List<Action>();
        #endregion

    }
}
