/*
 * Abstract settings for a GSM dial-in base station: the modem strings (initialisation command,
 * dial command and dial-in number) plus a DialInStatusChanged event. The event is backed by an
 * explicit delegate field with lock-free add and remove accessors. Two internal methods raise it
 * from that field, both passing this as sender, and neither does anything when there are no
 * subscribers. The string properties are plain stored values without validation.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public abstract class CorrectionDataSourceGSMBaseSettings : CorrectionDataSourceAdvancedBase, ICorrectionDataSourceGSMBaseSettings
    {
        private EventHandler<DialInStatusChangedEventArgs> _dialInStatusChanged;
        private string _dialInitCommand;
        private string _dialCommand;
        private string _dialInNumber;

        protected CorrectionDataSourceGSMBaseSettings(IEnumerable<CorrectionDataFormat> supportedCorrectionDataFormats)
                : base(supportedCorrectionDataFormats)
        {
        }

        #region Implementation of ICorrectionDataSourceGSMBaseSettings

        public virtual event EventHandler<DialInStatusChangedEventArgs> DialInStatusChanged
        {
            add
            {
                // Lock-free subscribe: build the combined list from a snapshot and install it only
                // if the field still holds that snapshot. If another thread changed the field in
                // between, CompareExchange returns the newer value and the loop retries with it.
                while (true)
                {
                    var original = _dialInStatusChanged;
                    var newValue = (EventHandler<DialInStatusChangedEventArgs>)Delegate.Combine(original, value);
                    var found = System.Threading.Interlocked.CompareExchange(ref _dialInStatusChanged, newValue, original);
                    if (found == original)
                    {
                        return;
                    }
                }
            }
            remove
            {
                while (true)
                {
                    var original = _dialInStatusChanged;
                    // Delegate.Remove returns the list unchanged when the handler is not
                    // subscribed, and null when the last handler is removed, so the field goes
                    // back to null once there are no subscribers.
                    var newValue = (EventHandler<DialInStatusChangedEventArgs>)Delegate.Remove(original, value);
                    var found = System.Threading.Interlocked.CompareExchange(ref _dialInStatusChanged, newValue, original);
                    if (found == original)
                    {
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Raises DialInStatusChanged; the RTK survey calls it when the dial-in link changes.
        /// </summary>
        internal void OnDialInConnectionStatusChanged(DialInStatusChangedEventArgs e)
        {
            // Reading the field once into a local keeps the null check and the call on the same
            // delegate, even if handlers change concurrently.
            var handler = _dialInStatusChanged;
            if (handler != null) handler(this, e);
        }

        public virtual string DialInitCommand
        {
            get
            {
                return _dialInitCommand;
            }
            set
            {
                _dialInitCommand = value;
            }
        }

        public virtual string DialCommand
        {
            get
            {
                return _dialCommand;
            }
            set
            {
                _dialCommand = value;
            }
        }
        public virtual string DialInNumber
        {
            get
            {
                return _dialInNumber;
            }
            set
            {
                _dialInNumber = value;
            }
        }

        internal void OnDialInStatusChanged(DialInStatusChangedEventArgs gSmDialInStatusChangedEventArgs)
        {
            if (_dialInStatusChanged != null)
            {
                _dialInStatusChanged(this, gSmDialInStatusChangedEventArgs);
            }
        }
        #endregion
    }
}
