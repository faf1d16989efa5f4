using System;
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.Driver.XNPCommon
{
    internal partial class Connection
    {
        /// <summary>
        /// Ends the session: power reports and device events are switched off, the instrument is
        /// turned off when the mode asks for it, and the client leaves the link.
        /// </summary>
        public void Disconnect(DisconnectMode mode)
        {
            this._isDisconnecting = true;
            // Power reports and the instrument state need the session; a connect that failed
            // before it came up only leaves the link.
            if (this.xnpClient.IsConnected)
            {
                this.DisablePowerInformation();
                if (mode == DisconnectMode.ShutDown)
                {
                    this.xnpClient.SupervisorHandler.SetState(Brimeto.Core.Supervisor.StateId.Off);
                }
            }
            this.UnsubscribeToDeviceEvents();
            this.xnpClient.Disconnect();
        }

        /// <summary>
        /// Reads the radio's network settings, in the argument order of SetCirronetConfiguration.
        /// </summary>
        public void GetCirronetConfiguration(out Int32 lockoutKey, out Int32 networkNumber)
        {
            var request = new Brimeto.Core.WirelessNetworking.GetCirronetNetworkConfiguration_Request();
            Brimeto.Core.WirelessNetworking.GetCirronetNetworkConfiguration_Response response;
            this.SendRequest(request, this.xnpClient.SupervisorHandler, out response);
            lockoutKey = (byte)response.LockoutKey;
            networkNumber = (sbyte)response.NetworkNumber;
        }

        /// <summary>
        /// The PIN and PUK this connection was opened with (null when none was given).
        /// </summary>
        public void GetPinPuk(out string pin, out string puk)
        {
            pin = this._linkInfo == null ? null : this._linkInfo.Pin;
            puk = this._linkInfo == null ? null : this._linkInfo.Puk;
        }
    }
}
