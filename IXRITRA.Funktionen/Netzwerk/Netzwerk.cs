/*
 * Answers two network questions for the rest of the program. IstVpnAktiv reports whether an
 * interface of type PPP is up, treats that as an active VPN, caches the answer in a static field
 * and logs its start and result. The two GetPublicIpAddress methods fetch the machine's public
 * address as plain text from the ipify web service.
 */
using IXRITRA.Logging;
using System;
using System.Net;
using System.Net.NetworkInformation;
using System.Security.Cryptography;

namespace IXRITRA.Funktionen.Netzwerk
{
    public class Netzwerk
    {
        /// <summary>
        /// Cached result of IstVpnAktiv: 0 means not yet checked, 1 means found, and -1 means not
        /// found or failed. Once nonzero it is never recomputed for the rest of the process
        /// lifetime.
        /// </summary>
        private static int _IstVpnAktiv;


        /// <summary>
        /// Prüft ab, ob eine VPN-Netzwerkschnittstelle im Status Up ist.
        /// </summary>
        public static bool IstVpnAktiv()
        {
            var log = Logging.SerilogExtension.Logger.ForContext<Netzwerk>();
            log.TraceStart("IstVpnAktiv");
            try
            {
                if (_IstVpnAktiv == 0)
                {
                    // Set to -1 before the scan, so no network, no matching interface and an
                    // exception all leave the 'not active' result.
                    _IstVpnAktiv = -1;
                    if (NetworkInterface.GetIsNetworkAvailable())
                    {
                        foreach (var NetInterface in NetworkInterface.GetAllNetworkInterfaces())
                        {
                            if (NetInterface.OperationalStatus == OperationalStatus.Up)
                            {
                                if (NetInterface.NetworkInterfaceType == NetworkInterfaceType.Ppp
                                && NetInterface.NetworkInterfaceType != NetworkInterfaceType.Loopback)
                                {
                                    _IstVpnAktiv = 1;
                                    break;
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                _IstVpnAktiv = -1;
                log.Error(ex);
            }
            log.Information($"IstVpnAktiv {_IstVpnAktiv}");
            return _IstVpnAktiv == 1 ? true : false;
        }



        /// <summary>
        /// Returns the response body unchanged; network errors surface as exceptions from
        /// WebClient.
        /// </summary>
        public static string GetPublicIpAddressV4()
        {
            using (var wc = new WebClient())
            {
                return wc.DownloadString("https://api.ipify.org");
            }
        }

        /// <summary>
        /// Same as GetPublicIpAddressV4 but uses ipify's dual-stack endpoint, so the text may be an
        /// IPv6 or an IPv4 address.
        /// </summary>
        public static string GetPublicIpAddressV6V4()
        {
            using (var wc = new WebClient())
            {
                return wc.DownloadString("https://api64.ipify.org");
            }
        }

    }
}
