/*
 * Settings for an RTX-over-IP correction source. The source type is fixed, the stream starts as
 * Auto, and the server address and port return constants while their setters discard any value. It
 * raises the same connection-status event as the TCP source through OnConnectionStatusChanged, and
 * it lists four streams a caller may pick from.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public class CorrectionDataSourceRtxViaIpSettings : ICorrectionDataSourceRtxViaIpSettings
    {
        public CorrectionDataSourceType Type
        {
            get { return CorrectionDataSourceType.RtxViaIp; }
        }

        public CorrectionDataSourceRtxViaIpSettings()
        {
            Stream = RTXDataStream.Auto;
        }

        public virtual event EventHandler<NtripConnectionStatusChangedEventArgs> ConnectionStatusChanged;

        // ReSharper disable once UnusedMember.Global (used by NTRIP codes)
        public string ServerAddress
        {
            // Assignments are ignored, so reading this back always gives this constant whatever
            // was set.
            get { return "TPSDK"; } set {}
        }

        // ReSharper disable once UnusedMember.Global
        public int ServerPort
        {
            get { return 0; }
            set {}
        }

        // ReSharper disable once UnusedMember.Global (used by NTRIP codes)
        public void OnConnectionStatusChanged(NtripConnectionStatusChangedEventArgs ntripConnectionStatusChangedEventArgs)
        {
            var handler = ConnectionStatusChanged;
            if (handler != null)
            {
                handler(this, ntripConnectionStatusChangedEventArgs);
            }
        }

        /// <summary>
        /// This yields lazily in a fixed order with Auto first, and Stream is not checked against
        /// this list when set.
        /// </summary>
        public IEnumerable<RTXDataStream> ListSupportedRTXDataStreams()
        {
            yield return RTXDataStream.Auto;
            yield return RTXDataStream.Red;
            yield return RTXDataStream.Blue;
            yield return RTXDataStream.Green;
        }

        public RTXDataStream Stream { get; set; }

    }
}
