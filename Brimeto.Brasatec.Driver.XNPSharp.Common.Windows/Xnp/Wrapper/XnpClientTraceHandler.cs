/*
 * Manages two separate tracing channels for one XNP client: a text log of the native client's
 * internal trace events, and a binary log of protocol traffic. Internal tracing registers two
 * delegates of this class as native callbacks on a link handle. The native side asks
 * IsTraceActiveCallbackHandler whether a mask and channel are wanted, then delivers events to
 * TraceEventCallbackHandler, which writes Internal-typed events to the text file and forwards
 * events to optional user callbacks. Traffic tracing is fed by the Handle* methods, which pass raw
 * buffers to an optional traffic callback and, when the binary file is open, wrap each message as
 * a timestamped trace record. File names, append flags and user callbacks are read by
 * InitClientTrace and InitClientTrafficTrace, so they should be set before those calls; with no
 * name set, a file named wrapper.trace in the current directory turns tracing on under a default
 * name built from the client name.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

using Brimeto.Core.CommonTypes;
using Brimeto.Core.Supervisor;
using Brimeto.Core.XnpProtocol;
using Brimeto.Types;
using Brimeto.Types.Devices;

using Brimeto.Xnp.XnpClient.Interop;

namespace Brimeto.Xnp.Wrapper
{
    internal class XnpClientTraceHandler
    {
        private readonly IXnpClientBase xnpClient;
        /// <summary>
        /// Link handle on which this instance's callbacks are registered with the native client; 0
        /// means none are registered, and IsClientTraceActive reports false while it is 0.
        /// </summary>
        private uint traceLinkHandle;
        private XnpTrafficCallback trafficCallback;
        private BinaryWriter trafficTraceWriter;
        private StreamWriter traceWriter;
        /// <summary>
        /// User-supplied callbacks; both must be set before they are forwarded to or count toward
        /// IsClientTraceActive, and one alone is ignored.
        /// </summary>
        private XnpClientApi.XnpClientIsTraceActiveCallback isTraceActiveCallback;
        private XnpClientApi.XnpClientTraceEventCallback traceEventCallback;
        /// <summary>
        /// Delegates over this instance's handlers, created once and held for the object's lifetime
        /// so the function pointers handed to native code by SetClientTraceCallbacks keep referring
        /// to live delegates; a delegate reachable only through a native pointer can be garbage
        /// collected.
        /// </summary>
        private readonly XnpClientApi.XnpClientIsTraceActiveCallback isTraceActiveCallbackDelegate;
        private readonly XnpClientApi.XnpClientTraceEventCallback traceEventCallbackDelegate;
        private bool appendClientTrafficTrace;
        private bool appendClientTrace;
        private string clientTrafficTraceFile = String.Empty;
        private string clientTraceFile = String.Empty;

        /// <summary>
        ///     Gets or sets the XnpClient Traffic Traces file name.
        /// </summary>
        public string ClientTrafficTraceFile
        {
            get
            {
                return this.clientTrafficTraceFile;
            }
            set
            {
                // Changing the name while the traffic file is open closes that file, and the new
                // name is used at the next InitClientTrafficTrace; assigning the same name keeps
                // the file open.
                if (IsClientTrafficTraceActive() &&
                    (this.clientTrafficTraceFile != value))
                {
                    DisableClientTrafficTrace();
                }

                this.clientTrafficTraceFile = value;
            }
        }

        /// <summary>
        ///     Sets if the XnpClient Traffic Traces has to be append to existent or not.
        /// 
        ///     If <c>set</c> to <c>true</c> append Traffic Traces to existent.
        /// </summary>
        public bool AppendClientTrafficTrace
        {
            get
            {
                return this.appendClientTrafficTrace;
            }
            set
            {
                this.appendClientTrafficTrace = value;
            }
        }

        /// <summary>
        ///     Gets or sets the XnpClient Internal Traces file name.
        /// </summary>
        public string ClientTraceFile
        {
            get
            {
                return this.clientTraceFile;
            }
            set
            {
                // Changing the name while internal tracing is active unregisters the native
                // callbacks and closes the text file, so tracing stays off until InitClientTrace
                // runs again.
                if (IsClientTraceActive() &&
                    (this.clientTraceFile != value))
                {
                    DisableClientTrace();
                }

                this.clientTraceFile = value;
            }
        }

        /// <summary>
        /// Sets if the XnpClient Internal Traces has to be append to existent or not.
        /// 
        ///     If <c>set</c> to <c>true</c> append Internal Traces to existent.
        /// </summary>
        public bool AppendClientTrace
        {
            get
            {
                return this.appendClientTrace;
            }
            set
            {
                this.appendClientTrace = value;
            }
        }

        public XnpClientTraceHandler(IXnpClientBase xnpClient)
        {
            this.isTraceActiveCallbackDelegate = this.IsTraceActiveCallbackHandler;
            this.traceEventCallbackDelegate = this.TraceEventCallbackHandler;
            this.xnpClient = xnpClient;
            this.traceLinkHandle = 0x0;
        }

        /// <summary>
        ///     Initializes the XnpClient Internal Tracing completition
        ///     through callbacks.
        /// </summary>
        /// 
        /// <param name="linkHandle">
        ///     The handle associated with this connection.
        /// </param>
        public void InitClientTrace(uint linkHandle)
        {
            // Starts from a clean state by removing any earlier registration and closing any open
            // text file, so a repeated call reopens the file and re-registers on the given link
            // handle.
            DisableClientTrace();

            if (String.IsNullOrEmpty(this.clientTraceFile))
            {
                // The relative path resolves against the current working directory, and the
                // marker's presence alone turns tracing on, appending to XnpClientTrace_<client
                // name>.txt. The setter disables nothing here because tracing was just turned off.
                if (File.Exists("wrapper.trace"))
                {
                    AppendClientTrace = true;
                    ClientTraceFile = String.Format("XnpClientTrace_{0}.txt", this.xnpClient.Name);
                }
            }

            // Registration happens only when events have somewhere to go: a text file, or both
            // user callbacks.
            if (!String.IsNullOrEmpty(this.clientTraceFile) ||
                (this.traceEventCallback != null &&
                 this.isTraceActiveCallback != null))
            {
                try
                {
                    if (!String.IsNullOrEmpty(this.clientTraceFile))
                    {
                        // Opened before registering so the outcome of registration can be written
                        // to it; the append flag chooses between extending and overwriting the
                        // file.
                        this.traceWriter = new StreamWriter(this.clientTraceFile, this.AppendClientTrace, Encoding.UTF8);
                    }

                    try
                    {
                        SetClientTraceCallbacks(linkHandle);
                    }
                    catch (Exception exception)
                    {
                        // Logged here while the writer is still open, then rethrown so the outer
                        // handler tears everything down; the exception does not reach the caller.
                        LogToTraceFile("XnpClientTraceHandler: SetClientTraceCallbacks failed, " + exception.Message);
                        throw;
                    }

                    LogToTraceFile("XnpClientTraceHandler: Client trace enabled.");
                }
                catch (Exception)
                {
                    // Any failure, including the StreamWriter constructor rejecting the path,
                    // leaves internal tracing fully off.
                    DisableClientTrace();
                }
            }
        }

        /// <summary>
        ///     Stops the XnpClient Internal Tracing.
        /// </summary>
        public void DisableClientTrace()
        {
            try
            {
                // Unregistration errors are only logged, so the text file below is still closed.
                ClearClientTraceCallbacks();
            }
            catch (Exception exception)
            {
                LogToTraceFile("XnpClientTraceHandler: ClearClientTraceCallbacks failed, " + exception.Message);
            }

            if (this.traceWriter != null)
            {
                // Written before Close because LogToTraceFile does nothing once the writer is
                // null.
                LogToTraceFile("XnpClientTraceHandler: Client trace disabled.");

                this.traceWriter.Close();
                this.traceWriter = null;
            }
        }

        /// <summary>
        ///     Initializes the XnpClient Traffic Tracing dispatch.
        /// </summary>
        public void InitClientTrafficTrace()
        {
            if (String.IsNullOrEmpty(this.clientTrafficTraceFile))
            {
                // With no configured name and no marker file, traffic tracing is closed and stays
                // off.
                if (!File.Exists("wrapper.trace"))
                {
                    DisableClientTrafficTrace();
                    return;
                }

                // The default name is XnpClientTraffic_<client name>.trace, opened in append mode.
                AppendClientTrafficTrace = true;
                ClientTrafficTraceFile = String.Format("XnpClientTraffic_{0}.trace", this.xnpClient.Name);
            }

            // An already open file is kept; a changed name has already closed it through the
            // property setter.
            if (IsClientTrafficTraceActive())
            {
                return;
            }

            try
            {
                // Append extends an existing file and Create truncates or creates it. On failure
                // the writer stays null, so all traffic logging becomes a no-op.
                this.trafficTraceWriter = new BinaryWriter(new FileStream(this.clientTrafficTraceFile, ((AppendClientTrafficTrace) ? FileMode.Append : FileMode.Create), FileAccess.Write));
            }
            catch (Exception)
            {
                DisableClientTrafficTrace();
            }
        }

        public void DisableClientTrafficTrace()
        {
            if (this.trafficTraceWriter != null)
            {
                this.trafficTraceWriter.Close();
                this.trafficTraceWriter = null;
            }
        }

        /// <summary>
        /// Raw-buffer observer called by every Handle* method before the file check, so it receives
        /// traffic even when no traffic file is open; passing null removes it.
        /// </summary>
        public void SetTrafficCallback(XnpTrafficCallback xnpTrafficCallback)
        {
            this.trafficCallback = xnpTrafficCallback;
        }

        /// <summary>
        /// Read live by the callback handlers, but it only counts toward starting a registration
        /// when InitClientTrace runs.
        /// </summary>
        public void SetIsTraceActiveCallback(XnpClientApi.XnpClientIsTraceActiveCallback xnpClientIsTraceActiveCallback)
        {
            this.isTraceActiveCallback = xnpClientIsTraceActiveCallback;
        }

        public void SetTraceEventCallback(XnpClientApi.XnpClientTraceEventCallback xnpClientTraceEventCallback)
        {
            this.traceEventCallback = xnpClientTraceEventCallback;
        }

        /// <summary>
        /// Logs an outgoing request as a TrafficLogClient, client as source and device as
        /// destination; the logged payload is the request object re-serialized, while requestBuffer
        /// only goes to the traffic callback.
        /// </summary>
        public void HandleRequestSend(uint deviceAddress, FiHeader fiHeader, DeviceFuncBase request, int requestBufferLength, byte[] requestBuffer)
        {
            TrafficLogClient trafficLogClient;

            if (this.trafficCallback != null)
            {
                this.trafficCallback(requestBufferLength, requestBuffer);
            }

            if (!IsClientTrafficTraceActive())
            {
                return;
            }

            // The device address is truncated to 16 bits while the name shows the full value:
            // 0x10005 gives Address 5 and name Device [?:65541].
            DeviceInfo deviceInfo = new DeviceInfo()
                                    {
                                        Address = (TU16)((ushort)deviceAddress),
                                        Name = (TStringA)("Device [?:" + deviceAddress.ToString() + "]")
                                    };
            ClientInfo clientInfo = new ClientInfo()
                                    {
                                        Address = (TU16)(this.xnpClient.Address),
                                        Name = this.xnpClient.Name
                                    };
            using (MemoryStream memoryStream = new MemoryStream())
            using (BinaryWriter binaryWriter = new BinaryWriter(memoryStream))
            {
                request.ToBinaryStream(binaryWriter);

                // A default XnpHeader is recorded; only the FI header and payload come from the
                // message.
                trafficLogClient = new TrafficLogClient(clientInfo, deviceInfo, new XnpHeader(), fiHeader, new TBlob(memoryStream.ToArray()));
                LogToTrafficTraceLog(trafficLogClient);
            }
        }

        /// <summary>
        /// Logs an incoming response as a TrafficLogDevice, device as source. With no decoded
        /// object available, it splits the raw buffer itself.
        /// </summary>
        public void HandleResponseReceive(uint deviceAddress, int responseBufferLength, byte[] responseBuffer)
        {
            DeviceInfo deviceInfo;
            ClientInfo clientInfo;
            long dataBufferLength;
            byte[] dataBuffer;
            TrafficLogDevice trafficLogDevice;

            if (this.trafficCallback != null)
            {
                this.trafficCallback(responseBufferLength, responseBuffer);
            }

            if (!IsClientTrafficTraceActive())
            {
                return;
            }

            FiHeader fiHeader = new FiHeader();
            clientInfo = new ClientInfo()
                         {
                             Address = (TU16)(this.xnpClient.Address),
                             Name = this.xnpClient.Name
                         };
            deviceInfo = new DeviceInfo()
                         {
                             Address = (TU16)((ushort)deviceAddress),
                             Name = (TStringA)("Device [?:" + deviceAddress.ToString() + "]")
                         };
            using (MemoryStream responseMemoryStream = new MemoryStream(responseBuffer))
            using (BinaryReader binaryReader = new BinaryReader(responseMemoryStream))
            {
                // Reads the FI header from the buffer start, and everything after it up to
                // responseBufferLength is the payload: if the header takes 8 bytes of a 20-byte
                // response, Position is 8 and the 12 bytes from offset 8 are copied.
                fiHeader.ParseBinaryStream(binaryReader);
                dataBufferLength = (responseBufferLength - responseMemoryStream.Position);
                dataBuffer = new byte[dataBufferLength];
                Array.Copy(responseBuffer, responseMemoryStream.Position, dataBuffer, 0, dataBufferLength);
                trafficLogDevice = new TrafficLogDevice(deviceInfo, clientInfo, new XnpHeader(), fiHeader, new TBlob(dataBuffer));
                LogToTrafficTraceLog(trafficLogDevice);
            }
        }

        /// <summary>
        /// Server events travel device to client, so they are logged as TrafficLogDevice with the
        /// device first; the payload is funcData re-serialized.
        /// </summary>
        public void HandleServerEventReceive(uint deviceAddress, FiHeader fiHeader, DeviceFuncBase funcData, int eventBufferLength, byte[] eventBuffer)
        {
            TrafficLogDevice trafficLogDevice;

            if (this.trafficCallback != null)
            {
                this.trafficCallback(eventBufferLength, eventBuffer);
            }

            if (!IsClientTrafficTraceActive())
            {
                return;
            }

            DeviceInfo deviceInfo = new DeviceInfo()
                                    {
                                        Address = (TU16)((ushort)deviceAddress),
                                        Name = (TStringA)("Device [?:" + deviceAddress.ToString() + "]")
                                    };
            ClientInfo clientInfo = new ClientInfo()
                                    {
                                        Address = (TU16)(this.xnpClient.Address),
                                        Name = this.xnpClient.Name
                                    };
            using (MemoryStream memoryStream = new MemoryStream())
            using (BinaryWriter binaryWriter = new BinaryWriter(memoryStream))
            {
                funcData.ToBinaryStream(binaryWriter);
                trafficLogDevice = new TrafficLogDevice(deviceInfo, clientInfo, new XnpHeader(), fiHeader, new TBlob(memoryStream.ToArray()));

                LogToTrafficTraceLog(trafficLogDevice);
            }
        }

        /// <summary>
        /// Client events travel client to device and are logged like requests, as TrafficLogClient.
        /// </summary>
        public void HandleClientEventSend(uint deviceAddress, FiHeader fiHeader, DeviceFuncBase funcData, int eventBufferLength, byte[] eventBuffer)
        {
            TrafficLogClient trafficLogClient;

            if (this.trafficCallback != null)
            {
                this.trafficCallback(eventBufferLength, eventBuffer);
            }

            if (!IsClientTrafficTraceActive())
            {
                return;
            }

            DeviceInfo deviceInfo = new DeviceInfo()
                                    {
                                        Address = (TU16)((ushort)deviceAddress),
                                        Name = (TStringA)("Device [?:" + deviceAddress.ToString() + "]")
                                    };
            ClientInfo clientInfo = new ClientInfo()
                                    {
                                        Address = (TU16)(this.xnpClient.Address),
                                        Name = this.xnpClient.Name
                                    };
            using (MemoryStream memoryStream = new MemoryStream())
            using (BinaryWriter binaryWriter = new BinaryWriter(memoryStream))
            {
                funcData.ToBinaryStream(binaryWriter);
                trafficLogClient = new TrafficLogClient(clientInfo, deviceInfo, new XnpHeader(), fiHeader, new TBlob(memoryStream.ToArray()));

                LogToTrafficTraceLog(trafficLogClient);
            }
        }

        /// <summary>
        /// Writes one record: the log object serialized into a blob inside a Trace_Event, whose
        /// header carries the time and the object's Type_Id. Any other DeviceValueType is silently
        /// dropped.
        /// </summary>
        public void LogToTrafficTraceLog(DeviceValueType trafficLogData)
        {
            DateTime nowDateTime;
            TrafficLogClient trafficLogClient;
            TrafficLogDevice trafficLogDevice;
            TSyncTime fileTime;

            if (!IsClientTrafficTraceActive())
            {
                return;
            }

            trafficLogClient = trafficLogData as TrafficLogClient;
            trafficLogDevice = trafficLogData as TrafficLogDevice;

            if (trafficLogClient == null &&
                trafficLogDevice == null)
            {
                return;
            }

            nowDateTime = DateTime.Now;
            // ToFileTimeUtc gives a 64-bit count of 100-nanosecond ticks since 1601 UTC, stored as
            // low and high 32-bit halves, so 0x0000000200000003 becomes low 3 and high 2.
            long nowTimestamp = nowDateTime.ToFileTimeUtc();
            fileTime = new TSyncTime((TU32)(uint)(nowTimestamp & 0xFFFFFFFF), (TU32)(uint)(nowTimestamp >> 32));
            // The failure path below clears the name through the setter, which closes the writer,
            // so IsClientTrafficTraceActive turns false and later messages are skipped.
            try
            {
                using (MemoryStream memoryStream = new MemoryStream())
                using (BinaryWriter binaryWriter = new BinaryWriter(memoryStream))
                {
                    trafficLogData.ToBinaryStream(binaryWriter);
                    Trace_Event trace = new Trace_Event(new TraceHeader()
                                                        {
                                                            Timestamp = fileTime,
                                                            DataTypeId = (TU16)trafficLogData.Type_Id
                                                        },
                                                        new TBlob(memoryStream.ToArray()));
                    trace.ToBinaryStream(this.trafficTraceWriter);
                    // Flushed per record so the file holds every message up to the last one even
                    // if the process ends without closing it.
                    this.trafficTraceWriter.Flush();
                }
            }
            catch (Exception)
            {
                /*
                 * We had some kind of I/O error while trying to write the trace file to disk.
                 * Assume something is wrong and stop trying to write the trace file, clearing
                 * the traffic trace file name to stop the Traffic Trace from re-starting.
                 */
                this.ClientTrafficTraceFile = String.Empty;
            }
        }

        /// <summary>
        /// Writes a line stamped with UTC time in yy-MM-dd HH:mm:ss.fff inside brackets, flushing
        /// each line; does nothing when no text file is open.
        /// </summary>
        public void LogToTraceFile(string message)
        {
            if (traceWriter != null)
            {
                this.traceWriter.WriteLine("[{0}] {1}",
                                 DateTime.UtcNow.ToString("yy-MM-dd HH:mm:ss.fff"),
                                 message);
                this.traceWriter.Flush();
            }
        }

        /// <summary>
        /// Native query for whether a trace mask and channel are wanted. While IsClientTraceActive
        /// holds, it answers true for every mask and channel so the text file sees all events;
        /// otherwise the user callback decides, and without both user callbacks nothing is wanted.
        /// </summary>
        private bool IsTraceActiveCallbackHandler(uint traceMask, ushort channel)
        {
            if (IsClientTraceActive())
            {
                return true;
            }

            if ((this.traceEventCallback != null) &&
                (this.isTraceActiveCallback != null))
            {
                return
                    (this.isTraceActiveCallback(traceMask, channel));
            }

            return false;
        }

        private void TraceEventCallbackHandler(uint traceMask, ushort channel, int traceEventLength, byte[] traceEventBuffer)
        {
            if (IsClientTraceActive())
            {
                try
                {
                    // Only events typed Internal are decoded, as a TStringA inside the event's
                    // data blob, and written as text. Other types are not written, and parse
                    // errors are swallowed so the event still goes on to forwarding.
                    Trace_Event traceEvent = new Trace_Event();
                    traceEvent.ParseBinaryStream(new BinaryReader(new MemoryStream(traceEventBuffer)));
                    if (traceEvent.TraceHeader.DataTypeId == (TU16)(ushort)TraceTypes.Internal)
                    {
                        TStringA traceInternalString = new TStringA();
                        traceInternalString.ParseBinaryStream(new BinaryReader(new MemoryStream(traceEvent.TraceData.Data)));

                        LogToTraceFile((string)traceInternalString);
                    }
                }
                catch (Exception)
                {
                }
            }

            // The user's own filter is checked again per event, because the native side may have
            // been told true only for the text file.
            if ((this.traceEventCallback != null) &&
                (this.isTraceActiveCallback != null))
            {
                if (this.isTraceActiveCallback(traceMask, channel) == true)
                {
                    this.traceEventCallback(traceMask, channel, traceEventLength, traceEventBuffer);
                }
            }
        }

        private void SetClientTraceCallbacks(uint linkHandle)
        {
            /*
             * Set the callbacks to the specified binary link.
             */
            IntPtr traceEventCallbackFuncPtr = IntPtr.Zero;
            IntPtr isTraceActiveCallbackFuncPtr;
            int result = -1;

            // Any earlier registration is removed first, so the callbacks are registered on one
            // link at a time.
            if (this.traceLinkHandle != 0x0)
            {
                ClearClientTraceCallbacks();
            }

            isTraceActiveCallbackFuncPtr = Marshal.GetFunctionPointerForDelegate(this.isTraceActiveCallbackDelegate);
            traceEventCallbackFuncPtr = Marshal.GetFunctionPointerForDelegate(this.traceEventCallbackDelegate);

            // traceLinkHandle is stored only after success, so a failed call leaves internal
            // tracing reported as inactive.
            result = XnpClientApi.SetClientTraceCallbacks(linkHandle, isTraceActiveCallbackFuncPtr, traceEventCallbackFuncPtr);
            if (result != 0)
            {
                throw new Exception(string.Format("XnpClientApi.SetClientTraceCallbacks call failed: {0}", XnpClientApi.ParseXnpClientResult(result)));
            }

            this.traceLinkHandle = linkHandle;
        }

        private void ClearClientTraceCallbacks()
        {
            /*
             * Clear callbacks on the specified binary link.
             */
            IntPtr traceEventCallbackFuncPtr = IntPtr.Zero;
            IntPtr isTraceActiveCallbackFuncPtr = IntPtr.Zero;
            int result = -1;

            // Zero pointers unregister both callbacks; nothing is called when no link is
            // registered, and on failure it throws with the handle still recorded.
            if (this.traceLinkHandle != (uint)0x0)
            {
                traceEventCallbackFuncPtr = IntPtr.Zero;
                isTraceActiveCallbackFuncPtr = IntPtr.Zero;
                result = XnpClientApi.SetClientTraceCallbacks(this.traceLinkHandle, isTraceActiveCallbackFuncPtr, traceEventCallbackFuncPtr);
                if (result != 0)
                {
                    throw new Exception(string.Format("XnpClientApi.SetClientTraceCallbacks call failed: {0}", XnpClientApi.ParseXnpClientResult(result)));
                }

                this.traceLinkHandle = 0x0;
            }
        }

        /// <summary>
        /// Internal tracing counts as active only with a registered link plus either a text file or
        /// both user callbacks.
        /// </summary>
        private bool IsClientTraceActive()
        {
            if (this.traceLinkHandle == 0x0)
            {
                return false;
            }

            if (this.traceWriter != null)
            {
                return true;
            }

            if ((this.traceEventCallback != null) &&
                (this.isTraceActiveCallback != null))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// The open binary writer is the only indicator of traffic tracing.
        /// </summary>
        private bool IsClientTrafficTraceActive()
        {
            return this.trafficTraceWriter != null;
        }
    }
}
