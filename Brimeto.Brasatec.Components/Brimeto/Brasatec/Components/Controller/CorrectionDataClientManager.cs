/*
 * Streams RTK correction data from a TCP server into each survey's link parameter while that
 * survey collects base data. PrepareCorrectionDataClient must be called first: it creates or
 * reuses the client for a survey, sets its server, port and link parameter, and subscribes it to
 * the survey's state changes. Entering CollectingBaseData connects and starts a background read
 * loop. Offline closes the socket and waits for that loop to end. Shutdown removes the client from
 * the singleton's dictionary, which every access locks.
 */
using System;
using System.Collections.Generic;
using System.Net.Sockets;
using System.Threading;
using System.Threading.Tasks;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.Components.Controller
{
    public class CorrectionDataClientManager
    {
        static CorrectionDataClientManager _instance;

        public class CorrectionDataClient
        {
            IBrasatecRtkSurvey _rtkSurvey;

            public IBrasatecRtkSurvey RtkSurvey
            {
                get
                {
                    return _rtkSurvey;
                }
                set
                {
                    if (_rtkSurvey != null)
                    {
                        _rtkSurvey.SurveyStateChanged -= _rtkSurvey_SurveyStateChanged;
                    }
                    _rtkSurvey = value;
                    _rtkSurvey.SurveyStateChanged += _rtkSurvey_SurveyStateChanged;
                }
            }

            private void _rtkSurvey_SurveyStateChanged(object sender, SurveyStateChangedEventArgs e)
            {
                if (e.SurveyState == SurveyState.CollectingBaseData)
                {
                    // Each entry into this state creates a new TcpClient. The connect callback
                    // runs on another thread and starts the read loop only if the connection
                    // succeeded; failures are only written to the console.
                    _tcpClient = new TcpClient();
                    // 15000 ms is a 15 second receive timeout.
                    _tcpClient.ReceiveTimeout = 15000;
                    _tcpClient.BeginConnect(Server, Port, (ar) =>
                    {
                        try
                        {
                            _tcpClient.EndConnect(ar);
                            _connected = _tcpClient.Connected;
                            if (_connected)
                            {
                                // Resetting the event before the loop starts lets Offline block on
                                // WaitOne until the loop signals that it has exited.
                                _waitForReadThread.Reset();
                                Task.Run(() => ReadThread());
                            }
                        }
                        catch (Exception ex)
                        {
                            Console.WriteLine(ex);
                        }
                    }, null);
                }
                else if (e.SurveyState == SurveyState.Offline)
                {
                    // Clearing _connected first ends the read loop. Closing the socket makes a
                    // pending Receive fail, so the loop still reaches Set and WaitOne returns.
                    if (_tcpClient != null && _connected)
                    {
                        _connected = false;
                        _tcpClient.Close();
                        _waitForReadThread.WaitOne();
                    }
                    else
                    {
                        if(_tcpClient != null)
                            _tcpClient.Close();
                    }
                    _tcpClient = null;
                }
                else if (e.SurveyState == SurveyState.Shutdown)
                {
                    // Unsubscribing and removing the client from the dictionary run on a separate
                    // task, so this handler returns without waiting for the dictionary lock.
                    Task.Run(() =>
                    {
                        _rtkSurvey.SurveyStateChanged -= _rtkSurvey_SurveyStateChanged;
                        lock (CorrectionDataClientManager.Instance._correctionDataClients)
                            CorrectionDataClientManager.Instance._correctionDataClients.Remove(_rtkSurvey);
                    });
                }
            }
            public string Server { get; set; }
            public int Port { get; set; }

            TcpClient _tcpClient;

            bool _connected = false;
            public ILinkParameterExternalCorrectionDataSettings LinkParameter { get; set; }
            ManualResetEvent _waitForReadThread = new ManualResetEvent(false);
            void ReadThread()
            {
                Byte[] receiveBuffer = new Byte[1024];
                // The loop polls Available instead of blocking and does not sleep when nothing is
                // pending. Reads are capped at the 1024-byte buffer: 3000 pending bytes are read
                // as 1024, 1024 and then 952.
                while(_connected)
                {
                    try
                    {
                        int available = _tcpClient.Available;
                        if (available > 1024)
                            available = 1024;
                        if (available != 0)
                        {
                            int bytesRead = _tcpClient.Client.Receive(receiveBuffer, 0, available, SocketFlags.None);
                            // Data that arrives after the survey has left CollectingBaseData ends
                            // the loop instead of being forwarded.
                            if(RtkSurvey.SurveyState == SurveyState.CollectingBaseData)
                            {
                                LinkParameter.InputCorrectionData(receiveBuffer, (uint)bytesRead);
                            }
                            else
                            {
                                break;
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        Console.WriteLine(ex);
                        break;
                    }
                }
                // Reached after every exit (flag cleared, state change or exception), so Offline's
                // WaitOne returns.
                _waitForReadThread.Set();
            }
        }

        /// <summary>
        /// Keyed by survey instance. This object is also the lock used here and in the Shutdown
        /// handler.
        /// </summary>
        Dictionary<IBrasatecRtkSurvey, CorrectionDataClient> _correctionDataClients
            = new Dictionary<IBrasatecRtkSurvey, CorrectionDataClient>();

        private CorrectionDataClientManager() { }

        /// <summary>
        /// Returns null when no client has been prepared for this survey.
        /// </summary>
        public CorrectionDataClient GetCorrectionDataClient(IBrasatecRtkSurvey brasatecRtkSurvey)
        {
            lock (_correctionDataClients)
            if(_correctionDataClients.ContainsKey(brasatecRtkSurvey))
            {
                return _correctionDataClients[brasatecRtkSurvey];
            }
            return null;
        }

        public void PrepareCorrectionDataClient(IBrasatecRtkSurvey brasatecRtkSurvey, Brimeto.Brasatec.Interfaces.Gnss.Rtk.ILinkParameterExternalCorrectionDataSettings linkParameter,
            string server, int port)
        {
            CorrectionDataClient cdc;
            lock (_correctionDataClients)
            if (!_correctionDataClients.ContainsKey(brasatecRtkSurvey))
            {
                cdc = new CorrectionDataClient();
                _correctionDataClients.Add(brasatecRtkSurvey, cdc);
            }
            else
                cdc = _correctionDataClients[brasatecRtkSurvey];
            // Reassigning the same survey unsubscribes before subscribing, so repeated preparation
            // leaves one handler attached.
            cdc.RtkSurvey = brasatecRtkSurvey;
            cdc.LinkParameter = linkParameter;
            cdc.Server = server;
            cdc.Port = port;
        }

        public static CorrectionDataClientManager Instance
        {
            get
            {
                // The constructor is private, so this getter is the only way to obtain a manager.
                if (_instance == null)
                    _instance = new CorrectionDataClientManager();
                return _instance;
            }
        }
    }
}
