/*
 * Settings for the RTX correction source: two flags that start true, two that start false, and a
 * connection-status event raised whenever OnConnectionStatusChanged is called. Unlike most sources
 * here, it takes no correction-format list and derives from no base class. The identifier passed
 * to the constructor is kept in a read-only field.
 */
using System;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public class CorrectionDataSourceBrimetoHubSettings : ICorrectionDataSourceBrimetoHubSettings
    {
        private readonly string _uuid;
        private bool _useLocalSettings;
        private bool _useRTXFallBack;
        #region Implementation of ICorrectionDataSource

        public CorrectionDataSourceType Type
        {
            get
            {
                return CorrectionDataSourceType.BrimetoRTXSource;
            }
        }
        #endregion
        public CorrectionDataSourceBrimetoHubSettings(string brimetoId)
        {
            _uuid = brimetoId;
            // Both flags default to true, whereas UseSBAS and UseSurveyMonitor keep the bool
            // default of false.
            _useLocalSettings = true;
            _useRTXFallBack = true;
        }

        #region Implementation of ICorrectionDataSourceBrimetoHubSettings

        public virtual event EventHandler<NtripConnectionStatusChangedEventArgs> ConnectionStatusChanged;

        public virtual bool UseLocalSettings
        {
            get
            {
                return _useLocalSettings;
            }
            set
            {
                _useLocalSettings = value;
            }
        }

        public virtual bool UseRTXFallBack
        {
            get
            {
                return _useRTXFallBack;
            }
            set
            {
                _useRTXFallBack = value;
            }
        }

        public virtual bool UseSBAS { get; set; }

        public virtual bool UseSurveyMonitor { get; set; }

        public void OnConnectionStatusChanged(NtripConnectionStatusChangedEventArgs ntripConnectionStatusChangedEventArgs)
        {
            // Copying the delegate first means that a handler removed on another thread between
            // the null check and the call cannot leave a null to invoke.
            var connectionStatusChanged = ConnectionStatusChanged;
            if (connectionStatusChanged != null)
            {
                connectionStatusChanged(this, ntripConnectionStatusChangedEventArgs);
            }
        }
        #endregion
    }
}
