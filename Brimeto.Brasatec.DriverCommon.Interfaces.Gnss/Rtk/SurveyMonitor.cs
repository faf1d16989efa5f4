/*
 * Runs a two-step NTRIP 2.0 request against a fixed caster to decide which correction service to
 * try next. CheckEnvironment resets the receive state and calls Connect. Connect sends an
 * unauthenticated GET, waits for a reply, and then sends the same request with a Digest
 * Authorization header built by the Md5 helpers and a GGA position from BuildGGA. Replies arrive
 * through OnMessageReceived, which appends them to the shared message buffer, classifies the
 * header, and signals connectEvent so the blocked Connect can continue. The last header state then
 * picks the returned SurveyMonitorResult.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.Linq;
    using System.Text;
    using Brimeto.Brasatec.GnssCommon;

    /// <summary>
    /// Opens a TCP connection to an Ntrip caster and checks which correction source is available for surveying.
    /// </summary>
    public partial class SurveyMonitor : IDisposable
    {
        #region Private Member Variables
        /// <summary>
        /// Used only for debug and warning log output.
        /// </summary>
        private readonly SensorBase sensorBase;
        /// <summary>
        /// Created once in the constructor from host and port, so changing those fields later does
        /// not move an existing connection.
        /// </summary>
        private Brimeto.Brasatec.Connection.ITCPCommunicator tcpCommunicator;
        private string host = "easyvrs.brimeto.com";
        private int port = 2101;
        private const string crLf = "\r\n";
        /// <summary>
        /// Receive buffer that grows as chunks arrive and is trimmed by OnMessageReceived;
        /// OnConnectionChanged replaces it with an empty array on disconnect.
        /// </summary>
        private byte[] message = new byte[0];
        /// <summary>
        /// Milliseconds to wait for the reply to the authenticated request; disconnectTimeout (5000
        /// ms) is the wait used for the first reply.
        /// </summary>
        private const int connectTimeout = 10000;
        private const int disconnectTimeout = 5000;
        /// <summary>
        /// Written by OnMessageReceived and read by Connect after connectEvent is signalled;
        /// Started means no header has been classified yet.
        /// </summary>
        private SurveyMonitorHeaderState surveyMonitorHeaderState = SurveyMonitorHeaderState.Started;
        /// <summary>
        /// Its value is sent as the digest nonce in the second request.
        /// </summary>
        private string sourceTable;
        /// <summary>
        /// Auto-reset, so each Set releases exactly one WaitOne in Connect and then clears itself.
        /// </summary>
        private readonly System.Threading.AutoResetEvent connectEvent = new System.Threading.AutoResetEvent(false);
        private readonly System.Threading.AutoResetEvent disconnectEvent = new System.Threading.AutoResetEvent(false);
        /// <summary>
        /// Defaults to 0.0, which is not NaN, so BuildGGA still produces a sentence until a NaN is
        /// assigned.
        /// </summary>
        private double latitude;
        private double longitude;
        #endregion Private Member Variables

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the SurveyMonitor class.
        /// </summary>
        /// <param name="sensorBase">Sensor to use for logging.</param>
        /// <param name="tcpCommunicatorFactoryMethod"></param>
        public SurveyMonitor(SensorBase sensorBase, Func<string, int, Brimeto.Brasatec.Connection.ITCPCommunicator> tcpCommunicatorFactoryMethod)
        {
            this.sensorBase = sensorBase;
            // The factory is called exactly once, with the current host and port values.
            this.tcpCommunicator = tcpCommunicatorFactoryMethod(this.host, this.port);

            // Both handlers are removed again in Dispose.
            this.tcpCommunicator.ConnectionStateChanged += this.OnConnectionChanged;
            this.tcpCommunicator.MessageReceived += this.OnMessageReceived;
        }
        #endregion Constructor

        #region Public Properties

        public double Latitude
        {
            get => this.latitude;
            set => this.latitude = value;
        }
        public double Longitude
        {
            get => this.longitude;
            set => this.longitude = value;
        }

        #endregion Public Properties

        #region Public Methods

        /// <summary>
        /// Checks the environment.
        /// </summary>
        /// <param name="user">User name.</param>
        /// <param name="pwd">Password.</param>
        /// <returns></returns>
        public SurveyMonitorResult CheckEnvironment(string user, string pwd)
        {
            // Must run before Connect so a header state left over from an earlier check cannot
            // satisfy the new waits.
            this.UpdateSourceTable();
            ConnectResult connectResult = this.Connect(user, pwd, "AutoConnect");
            // Error maps to TryRtxViaSatellite, ConnectSuccessful to TryRtk, and
            // AuthenticationFailed to TryRtxViaIP.
            return connectResult == ConnectResult.Error ? SurveyMonitorResult.TryRtxViaSatellite : (connectResult == ConnectResult.ConnectSuccessful) ? SurveyMonitorResult.TryRtk : SurveyMonitorResult.TryRtxViaIP;
        }

        #endregion Public Methods

        #region Private Methods
        private void UpdateSourceTable()
        {
            this.surveyMonitorHeaderState = SurveyMonitorHeaderState.Started;
            this.sourceTable = null;
            // Zeroes the buffered bytes in place but keeps the array at its current length.
            for (int targetIndex = 0; targetIndex < this.message.Length; targetIndex++)
            {
                this.message[targetIndex] = 0;
            }
        }

        private ConnectResult Connect(string user, string pwd, string mountpoint)
        {
            // A failed first connect returns Error before any request is sent.
            bool success = tcpCommunicator.Connect();
            if (!success)
            {
                return ConnectResult.Error;
            }
            else
            {
                string url = "";
                // The url prefix is empty, so for "AutoConnect" the request line reads "GET
                // /AutoConnect HTTP/1.1".
                string line = String.Empty + "GET " + url + "/" + mountpoint + " HTTP/1.1\r\n";
                line += "Host: " + this.host + ":" + this.port.ToString() + "\r\n";
                line += "User-Agent: NTRIP TPSDK Client/2.0.0\r\n";
                line += "Accept: */*\r\n";
                // Built once and reused in both requests; if either coordinate is NaN it is empty,
                // and the Ntrip-GGA header is sent with no value.
                string gga = BuildGGA();
                line = line + "Ntrip-GGA: " + gga + "\r\n";
                line += "Ntrip-Version: Ntrip/2.0\r\n";
                line += "\r\n\r\n";
                this.sensorBase.DebugLog("SurveyMonitor.Connect", "Sending: {0}", line);
                tcpCommunicator.PushMessage(Encoding.ASCII.GetBytes(line));
                // Blocks until OnMessageReceived classifies a reply header, or returns Error after
                // 5000 ms.
                if (!this.connectEvent.WaitOne(disconnectTimeout))
                {
                    return ConnectResult.Error;
                }
                // Connect is called again before the second request.
                if (!tcpCommunicator.Connect())
                {
                    return ConnectResult.Error;
                }

                // The realm is set to the mountpoint, and the nonce is taken from sourceTable.
                var digest = new Digest();
                digest.username = user;
                digest.realm = mountpoint;
                digest.qop = "auth";
                digest.algorithm = "MD5";
                digest.uri = "/" + mountpoint;
                digest.nonce = this.sourceTable;
                digest.nc = "00000001";
                // The cnonce is the current local tick count, so it differs on every call.
                digest.cnonce = DateTime.Now.Ticks.ToString(CultureInfo.InvariantCulture);
                digest.response = Md5(digest, pwd);

                //Connect to caster only allow connection with NTRIP2.0, no 1.0
                line = "GET " + url + "/" + mountpoint + " HTTP/1.1\r\n";
                line = line + "Host: " + this.host + ":" + this.port.ToString() + "\r\n";
                // Adds the Digest header between Host and User-Agent; the other headers match the
                // first request.
                line = line + ToString(digest) + "\r\n";
                line += "User-Agent: NTRIP TPSDK Client/2.0.0\r\n";
                line += "Accept: */*\r\n";
                line = line + "Ntrip-GGA: " + gga + "\r\n";
                line += "Ntrip-Version: Ntrip/2.0\r\n";
                line += "\r\n\r\n";

                // The log replaces the full Authorization header text so the digest response is
                // not written to the log.
                this.sensorBase.DebugLog("SurveyMonitor.Connect", "Sending: {0}", line.Replace(ToString(digest), "Authorization: Digest <hidden>"));
                //send digest connection command
                tcpCommunicator.PushMessage(Encoding.ASCII.GetBytes(line));

                // If no classified reply arrives within 10000 ms, the connection is closed and
                // Error is returned.
                if (!this.connectEvent.WaitOne(connectTimeout))
                {
                    tcpCommunicator.Disconnect();
                    return ConnectResult.Error;
                }

                // Only Forbidden or Unauthorized count as an authentication failure; any other
                // classified state, including SourceTable or Unknown, is reported as
                // ConnectSuccessful.
                if (surveyMonitorHeaderState == SurveyMonitorHeaderState.Forbidden || surveyMonitorHeaderState == SurveyMonitorHeaderState.Unauthorized)
                {
                    tcpCommunicator.Disconnect();
                    return ConnectResult.AuthenticationFailed;
                }
                else
                {
                    tcpCommunicator.Disconnect();
                    return ConnectResult.ConnectSuccessful;
                }
            }
        }

        /// <summary>
        /// XORs every ASCII byte after the first '$' and returns the result as two uppercase hex
        /// digits. For example, "$AB" gives 0x41 ^ 0x42 = 0x03, so it returns "03". With no '$',
        /// IndexOf returns -1 and the whole string is used.
        /// </summary>
        private static string CalculateChecksum(string sentence)
        {
            byte[] dataToCalcChecksum = Encoding.ASCII.GetBytes(sentence.Substring(sentence.IndexOf('$') + 1));

            var hex = (byte)0;

            for (var i = 0; i < dataToCalcChecksum.Length; ++i)
            {
                hex ^= dataToCalcChecksum[i];
            }
            return hex.ToString("X2");
        }

        /// <summary>
        /// Produces a $GPGGA sentence with the UTC time and the converted coordinates. The fix
        /// quality (1), satellite count (12), HDOP (0.78) and altitude (100.0 M) are fixed values.
        /// </summary>
        private string BuildGGA()
        {
            if (Double.IsNaN(this.Latitude) || Double.IsNaN(this.Longitude))
            {
                return "";
            }
            var gga = new StringBuilder();
            double latitude = Brimeto.Brasatec.GnssCommon.Location.GetCoordinateLocationFromLatLon(this.Latitude);
            double longitude = Brimeto.Brasatec.GnssCommon.Location.GetCoordinateLocationFromLatLon(this.Longitude);

            // Magnitudes are padded to 4 or 5 integer digits with one optional decimal, so 512.36
            // prints as "0512.4". Only positive values get N or E, so zero prints as S and W.
            gga.AppendFormat(CultureInfo.InvariantCulture,
                "$GPGGA,{0:HHmmss}.00,{1:0000.#},{2},{3:00000.#},{4},1,12,0.78,100.0,M,0.0000,M,,",
                DateTime.UtcNow,
                Math.Abs(latitude),
                latitude > 0 ? "N" : "S",
                Math.Abs(longitude),
                longitude > 0 ? "E" : "W");

            // The checksum is computed over the text before the '*' is appended.
            gga.AppendFormat("*{0}", CalculateChecksum(gga.ToString()));
            return gga.ToString();
        }

        /// <summary>
        /// Formats the Authorization header; nc is written without quotes and every other value is
        /// quoted.
        /// </summary>
        private string ToString(Digest digest)
        {
            return $"Authorization: Digest username=\"{digest.username}\", realm=\"{digest.realm}\", " +
            $"qop=\"{digest.qop}\", algorithm=\"{digest.algorithm}\", uri=\"{digest.uri}\", " +
            $"nonce=\"{digest.nonce}\", nc={digest.nc}, cnonce=\"{digest.cnonce}\", response=\"{digest.response}\"";
        }

        /// <summary>
        /// Computes HA1 = MD5(username:realm:pwd) and HA2 = MD5(GET:uri). The response is
        /// MD5(HA1:nonce:nc:cnonce:qop:HA2), with each hash in lowercase hex.
        /// </summary>
        private string Md5(Digest digest, string pwd)
        {
            string input = string.Format(CultureInfo.InvariantCulture, "{0}:{1}:{2}",
                digest.username, digest.realm, pwd);   //make A1
            string ha1 = Md5(input);

            input = string.Format(CultureInfo.InvariantCulture, "{0}:{1}",
                "GET", digest.uri); //make A2
            string ha2 = Md5(input);

            string r = string.Format(CultureInfo.InvariantCulture, "{0}:{1}:{2}:{3}:{4}:{5}",
                ha1, digest.nonce, digest.nc, digest.cnonce, digest.qop, ha2);
            return Md5(r);

        }

        /// <summary>
        /// Hashes the ASCII bytes of input and returns 32 lowercase hex characters.
        /// </summary>
        private string Md5(string input)
        {
            using (System.Security.Cryptography.MD5 md5 = System.Security.Cryptography.MD5.Create())
            {
                byte[] inputBytes = Encoding.ASCII.GetBytes(input);
                byte[] hash = md5.ComputeHash(inputBytes);
                var sb = new StringBuilder();
                for (int i = 0; i < hash.Length; i++)
                {
                    sb.Append(hash[i].ToString("x2", CultureInfo.InvariantCulture));
                }
                return sb.ToString();
            }
        }

        /// <summary>
        /// Chunks are appended, so a header split across several messages is still classified once
        /// all its bytes are in the buffer.
        /// </summary>
        private void OnMessageReceived(object sender, Brimeto.Brasatec.Connection.MessageReceivedArgs messageReceived)
        {
            this.sensorBase.DebugLog("SurveyMonitor.OnMessageReceived", "Got {0} bytes", messageReceived.Length);

            var j = this.message.Length;
            System.Array.Resize(ref this.message, this.message.Length + messageReceived.Length);
            System.Array.Copy(messageReceived.Bytes, 0, this.message, j, messageReceived.Length);

            // Re-examines the whole accumulated buffer on every chunk.
            this.surveyMonitorHeaderState = this.FindSurveyMonitorHeaderState(this.message, out int index);
            if (this.surveyMonitorHeaderState != SurveyMonitorHeaderState.Started && this.surveyMonitorHeaderState != SurveyMonitorHeaderState.Ok)
            {
                sensorBase.WarnLog("SurveyMonitor.OnMessageReceived", "Header error: {0}", surveyMonitorHeaderState);
            }

            // Bytes before the reported index are discarded so later searches start after the
            // consumed data; an index of zero or less leaves the buffer as it is.
            if (index > 0)
            {
                var remaining = new byte[this.message.Length - index];
                System.Array.Copy(this.message, index, remaining, 0, remaining.Length);
                this.message = remaining;
            }

            // Any state other than Started wakes the waiting Connect, including error states,
            // which Connect then inspects.
            if (surveyMonitorHeaderState != SurveyMonitorHeaderState.Started)
            {
                this.connectEvent.Set();
            }
        }

        private void OnConnectionChanged(object sender, Brimeto.Brasatec.Connection.ConnectionStateChangedEventArgs connectionStateChanged)
        {
            if (connectionStateChanged.ConnectionState == Brimeto.Brasatec.Connection.ConnectionState.Disconnected)
            {
                // Clears partial data so a new connection starts with an empty buffer.
                this.message = new byte[0];
            }
            // Set on every connection state change, not only on disconnect.
            this.disconnectEvent.Set();
            this.sensorBase.DebugLog("SurveyMonitor.TCPCommunicator", "Connection changed to {0}", connectionStateChanged.ConnectionState);
        }
        #endregion Private Methods

        #region Public Methods

        /// <summary>
        /// Searches a byte[] for a multi-element byte pattern.
        /// Returns an IEnumerable with the locations of the start of each pattern.
        /// </summary>
        /// <param name="source"></param>
        /// <param name="pattern"></param>
        /// <returns></returns>
        public static IEnumerable<int> PatternAt(byte[] source, byte[] pattern)
        {
            for (int i = 0; i < source.Length; ++i)
            {
                if (!(source.Skip(i).Take(pattern.Length)).SequenceEqual(pattern))
                {
                    continue;
                }
                yield return i;
            }
        }

        #endregion

        #region IDispose
        /// <summary>
        /// Unsubscribes the handlers and drops the communicator reference without disconnecting it;
        /// a second call does nothing because the reference is already null.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (this.tcpCommunicator != null)
                {
                    this.tcpCommunicator.MessageReceived -= this.OnMessageReceived;
                    this.tcpCommunicator.ConnectionStateChanged -= this.OnConnectionChanged;
                    this.tcpCommunicator = null;
                }
                GC.SuppressFinalize(this);

            }
        }
        //IDisposable
        public void Dispose()
        {
            // This object will be cleaned up by the Dispose method.
            // Therefore, you should call GC.SupressFinalize to
            // take this object off the finalization queue
            // and prevent finalization code for this object
            // from executing a second time.
            Dispose(true);
        }
        // Use C# destructor syntax for finalization code.
        // This destructor will run only if the Dispose method
        // does not get called.
        // It gives your base class the opportunity to finalize.
        // Do not provide destructors in types derived from this class.
        ~SurveyMonitor()
        {
            // Do not re-create Dispose clean-up code here.
            // Calling Dispose(false) is optimal in terms of
            // readability and maintainability
            Dispose(false);
        }
        #endregion

        #region Enum
        /// <summary>
        /// OnMessageReceived logs a warning for any state other than Started or Ok.
        /// </summary>
        private enum SurveyMonitorHeaderState
        {
            /// <summary>
            /// No complete header received yet.
            /// </summary>
            Started = -1,

            Ok = 0,

            Unauthorized = 1,

            SourceTable = 2,

            Forbidden = 3,

            Unknown = 4
        }

        /// <summary>
        /// Define the result of SurveyMonitor.
        /// </summary>
        public enum SurveyMonitorResult
        {
            /// <summary>
            /// We should try rtx via satellite.
            /// </summary>
            TryRtxViaSatellite,

            /// <summary>
            /// We should try rtx via IP.
            /// </summary>
            TryRtxViaIP,

            /// <summary>
            /// We should try Rtk.
            /// </summary>
            TryRtk
        };
        /// <summary>
        /// Indicates the result of connect.
        /// </summary>
        private enum ConnectResult
        {
            /// <summary>
            /// Returned when connecting fails or a reply wait times out.
            /// </summary>
            Error,
            /// <summary>
            /// Returned when the second reply is classified as Forbidden or Unauthorized.
            /// </summary>
            AuthenticationFailed,
            ConnectSuccessful
        }
        #endregion Enum

        #region Struct
        /// <summary>
        /// Holds the Digest header values; Md5 reads them to compute response, and ToString formats
        /// them into the header.
        /// </summary>
        private struct Digest
        {
            public string username;
            public string realm;
            public string algorithm;
            public string uri;
            public string nc;
            public string cnonce;
            public string response;
            public string nonce;
            public string qop;
        }

        #endregion Struct
    }
}
