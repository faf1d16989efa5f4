/*
 * Abstract base for correction sources reached over TCP. It passes the supported formats to its
 * base class and keeps an overridable server address and port. It raises ConnectionStatusChanged
 * whenever a caller reports a new status through OnConnectionStatusChanged.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public abstract class CorrectionDataSourceAdvancedTCP : CorrectionDataSourceAdvancedBase, ICorrectionDataSourceTCPSettings
    {
        public CorrectionDataSourceAdvancedTCP(IEnumerable<CorrectionDataFormat> supportedCorrectionDataFormats)
            : base(supportedCorrectionDataFormats)
        {
        }
        public virtual event EventHandler<NtripConnectionStatusChangedEventArgs> ConnectionStatusChanged;

        // ReSharper disable once UnusedMember.Global (used by NTRIP codes)
        public virtual string ServerAddress { get; set; }

        // ReSharper disable once UnusedMember.Global
        public virtual int ServerPort { get; set; }

        // ReSharper disable once UnusedMember.Global (used by NTRIP codes)
        public void OnConnectionStatusChanged(NtripConnectionStatusChangedEventArgs ntripConnectionStatusChangedEventArgs)
        {
            // Copying the delegate to a local first means a handler removed on another thread
            // between the null check and the call cannot cause a NullReferenceException.
            var handler = ConnectionStatusChanged;
            if (handler != null)
            {
                handler(this, ntripConnectionStatusChangedEventArgs);
            }
        }
    }
}
