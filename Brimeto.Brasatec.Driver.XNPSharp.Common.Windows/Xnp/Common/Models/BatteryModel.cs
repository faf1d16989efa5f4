/*
 * Stores a battery status and a flag for power-change subscription, and raises an event on each
 * setter so listeners get the new value. The two event-args classes only carry that value to the
 * handlers. Handlers run at once, inside the property setter that raised them. The empty
 * constructor leaves the status at its default and the flag false.
 */
using System;
using Brimeto.Core;
using Battery = Brimeto.Core.Battery;

namespace Brimeto.Xnp.Common.Models
{
    internal class BatteryModel : IBatteryModel
    {
        #region Private Members

        private Battery.BatteryStatus m_Status;
        private bool m_SubscribeToPowerChangeEvents;
        #endregion

        #region Public Delegates Event
        public event EventHandler<BatteryStatusEventArgs> BatteryStatusChanged;
        public event EventHandler<SubscribeToPowerChangeEventsEventArgs> SubscribeToPowerChangeEventsChanged;

        #endregion
        #region Properties 
        public Battery.BatteryStatus Status
        {
            get { return m_Status; }
            // The event fires on every assignment, even when the same status is assigned again.
            // The field is stored first, so handlers see the new value.
            set { m_Status = value; OnBatteryStatusChanged(); }
        }
        public bool SubscribeToPowerChangeEvents
        {
            get { return m_SubscribeToPowerChangeEvents; }
            set
            {
                // Unlike Status, the flag only notifies on a real change: setting true twice
                // raises one event. Since the flag starts false, setting false first raises
                // nothing.
                if (m_SubscribeToPowerChangeEvents != value)
                {
                    m_SubscribeToPowerChangeEvents = value;
                    OnSubscribeToPowerChangeEventsChanged();
                }
            }
        }
        #endregion

        #region Private Methods

        private void OnBatteryStatusChanged()
        {
            // The null check skips raising the event when no handler is attached.
            if (BatteryStatusChanged != null) BatteryStatusChanged(this, new BatteryStatusEventArgs(this.m_Status));
        }
        private void OnSubscribeToPowerChangeEventsChanged()
        {
            if (SubscribeToPowerChangeEventsChanged != null) SubscribeToPowerChangeEventsChanged(this, new SubscribeToPowerChangeEventsEventArgs(this.m_SubscribeToPowerChangeEvents));
        }
        #endregion

        #region Constructors
        public BatteryModel()
        {
        }
        #endregion

    }
    internal class BatteryStatusEventArgs : EventArgs
    {
        #region Private Members & Constructor

        private Battery.BatteryStatus m_Status;

        public BatteryStatusEventArgs(Battery.BatteryStatus status)
        {
            this.Status = status;
        }

        #endregion

        #region Accessors (Properties)
        public Battery.BatteryStatus Status
        {
            get { return m_Status; }
            set { m_Status = value; }
        }
        #endregion
    }
    internal class SubscribeToPowerChangeEventsEventArgs : EventArgs
    {
        #region Private Members & Constructor

        private bool m_SubscribeToPowerChangeEvents;

        public SubscribeToPowerChangeEventsEventArgs(bool subscribeToPowerChangeEvents)
        {
            this.SubscribeToPowerChangeEvents = subscribeToPowerChangeEvents;
        }

        #endregion

        #region Accessors (Properties)
        public bool SubscribeToPowerChangeEvents
        {
            get { return m_SubscribeToPowerChangeEvents; }
            set { m_SubscribeToPowerChangeEvents = value; }
        }
        #endregion
    }
}
