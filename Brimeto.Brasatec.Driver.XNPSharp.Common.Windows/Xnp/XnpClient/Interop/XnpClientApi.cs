/*
 * Wraps the native XnpClient library for managed callers. Extern declarations expose its link,
 * connection, messaging and tracing entry points, and static Call wrappers turn managed callback
 * delegates into function pointers and, for serial links, prefix the port name before forwarding.
 * Connect calls take a connect timeout and write back both a link handle and a client address.
 * Create calls write back only a link handle, and XnpActivateLink takes a handle and a timeout and
 * writes back a client address. The remaining calls take that link handle, and each native call
 * returns an integer XnpClientResult code that ParseXnpClientResult can turn into text.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace Brimeto.Xnp.XnpClient.Interop {
    internal partial class XnpClientApi {
        /// <summary>
        /// The name of the interop library.
        /// </summary>
        public const String LibName = "XnpClient";
        
        /// <summary>The default value for the TCP connection ping timeout.</summary>
        public const int DefaultTcpClientPing = 9000;
        
        #region DllImport methods
        /// <summary>XnpConnectLink method</summary>
        /// <param name="ipAddress">The IP address of the device.</param>
        /// <param name="ipPort">The IP port of the device (config required).</param>
        /// <param name="timeout">The connect operation timeout</param>
        /// <param name="eventCallback">The client event callback function</param>
        /// <param name="connectCallback">The client connect callback function.</param>
        /// <param name="linkHandle">The link handle returned from this function.</param>
        /// <param name="clientAddress">The client address returned from this function</param>
        /// <returns>An integer value representing the XnpClientResult <b>enum</b></returns>
        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int XnpConnectLink([In, MarshalAs(UnmanagedType.LPStr)] String ipAddress, 
            [In, MarshalAs(UnmanagedType.LPStr)] String ipPort, uint timeout, IntPtr eventCallback, 
            IntPtr connectCallback, ref uint linkHandle, ref uint clientAddress);
        
        /// <summary>XnpConnectLinkEx method, constains the tcpPingTimeout parameter
        /// for ping timeouts.</summary>
        /// <param name="ipAddress">The IP address of the device.</param>
        /// <param name="ipPort">The IP port of the device (config required).</param>
        /// <param name="timeout">The connect operation timeout</param>
        /// <param name="eventCallback">The client event callback function</param>
        /// <param name="connectCallback">The client connect callback function.</param>
        /// <param name="linkHandle">The link handle returned from this function.</param>
        /// <param name="clientAddress">The client address returned from this function</param>
        /// <param name="tcpPingTimeout">The ping timeout for the TCP/IP connection.</param>
        /// <returns>An integer value representing the XnpClientResult <b>enum</b></returns>
        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int XnpConnectLinkEx([In, MarshalAs(UnmanagedType.LPStr)] String ipAddress, 
            [In, MarshalAs(UnmanagedType.LPStr)] String ipPort, uint timeout, IntPtr eventCallback, 
            IntPtr connectCallback, ref uint linkHandle, ref uint clientAddress, uint tcpPingTimeout);


        /// <summary>SNR977 Serial method.</summary>
        /// <param name="comPortName">Name of the com port.</param>
        /// <param name="networkNumber">The network number.</param>
        /// <param name="lockoutKey">The lockout key.</param>
        /// <param name="timeout">The timeout.</param>
        /// <param name="eventCallback">The event callback.</param>
        /// <param name="connectCallback">The connect callback.</param>
        /// <param name="linkHandle">The link handle.</param>
        /// <param name="clientAddress">The client address.</param>
        /// <param name="pingTimeout">The ping timeout.</param>
        /// <param name="carrierDetectMethod">The carrier detect method.</param>
        /// <returns>XnpClientResult enumeration as integer.</returns>
        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int XnpConnectLinkCirronet([In, MarshalAs(UnmanagedType.LPWStr)] String comPortName,
            sbyte networkNumber, byte lockoutKey, uint timeout, IntPtr eventCallback, 
            IntPtr connectCallback, ref uint linkHandle, ref uint clientAddress, 
            uint pingTimeout, XnpClientCirronetCarrierDetectMethod carrierDetectMethod);

        #endregion DllImport methods         

        /// <summary>
        /// Overload without a ping timeout argument; it forwards to the eight-argument overload
        /// with DefaultTcpClientPing, so both TCP connect wrappers end in XnpConnectLinkEx rather
        /// than XnpConnectLink.
        /// </summary>
        public static int CallXnpConnectLink(String ipAddress, String ipPort, uint timeout, 
            XnpEventCallback eventCallback, XnpConnectCallback connectCallback, ref uint linkHandle, 
            ref uint clientAddress)
        {
            return CallXnpConnectLink(ipAddress, ipPort, timeout, eventCallback, connectCallback, 
                ref linkHandle, ref clientAddress, XnpClientApi.DefaultTcpClientPing);
        }
        /// <summary>
        /// Marshals both delegates and calls XnpConnectLinkEx. On return, linkHandle and
        /// clientAddress hold whatever the native call wrote into them, and the return value is the
        /// XnpClientResult code.
        /// </summary>
        public static int CallXnpConnectLink(String ipAddress, String ipPort, uint timeout, 
            XnpEventCallback eventCallback, XnpConnectCallback connectCallback, ref uint linkHandle,
            ref uint clientAddress, uint tcpPingTimeout)
        {
            // A null delegate becomes IntPtr.Zero, so an absent callback reaches native code as a
            // null function pointer instead of causing an exception here.
            IntPtr eventCallbackPtr = IntPtr.Zero;

            if (eventCallback != null)
            {
                // GetFunctionPointerForDelegate does not keep the delegate alive, so the caller
                // must hold a reference to it for as long as native code may invoke the pointer.
                eventCallbackPtr =
                  Marshal.GetFunctionPointerForDelegate(eventCallback);
            }
            
            IntPtr connectCallbackPtr = IntPtr.Zero;

            if (connectCallback != null)
            {
                connectCallbackPtr =
                  Marshal.GetFunctionPointerForDelegate(connectCallback);
            }

            // The connect timeout and tcpPingTimeout go through as separate values; they are not
            // combined or adjusted here.
            return XnpConnectLinkEx(ipAddress, ipPort, timeout, eventCallbackPtr, connectCallbackPtr, 
                ref linkHandle, ref clientAddress, tcpPingTimeout);
           
        }

        /// <summary>
        /// Serial counterpart of the TCP connect wrapper. It marshals the callbacks the same way
        /// and passes networkNumber, lockoutKey, pingTimeout and carrierDetectMethod through
        /// unchanged.
        /// </summary>
        public static int CallXnpConnectLinkCirronet(String comPortName, sbyte networkNumber,
            byte lockoutKey, uint timeout, XnpEventCallback eventCallback,
            XnpConnectCallback connectCallback, ref uint linkHandle,
            ref uint clientAddress, uint pingTimeout, XnpClientCirronetCarrierDetectMethod carrierDetectMethod)
        {
            IntPtr eventCallbackPtr = IntPtr.Zero;

            if (eventCallback != null)
            {
                eventCallbackPtr =
                  Marshal.GetFunctionPointerForDelegate(eventCallback);
            }

            IntPtr connectCallbackPtr = IntPtr.Zero;

            if (connectCallback != null)
            {
                connectCallbackPtr =
                  Marshal.GetFunctionPointerForDelegate(connectCallback);
            }

            // The bare port name becomes a Windows device path before it is marshaled as a wide
            // string, so COM3 is sent as \\.\COM3. Callers must pass the name without that prefix,
            // or it would be doubled.
            return XnpConnectLinkCirronet(String.Format("\\\\.\\{0}",comPortName), networkNumber,
                lockoutKey, timeout, eventCallbackPtr, connectCallbackPtr,
                ref linkHandle, ref clientAddress, pingTimeout, carrierDetectMethod);

        }

        /// <summary>
        /// Registers a per-device connection on an existing link, with an optional event callback
        /// for that device.
        /// </summary>
        public static int CallXnpSetupConnection(uint linkHandle, uint deviceAddress,
            XnpEventCallback eventCallback)
        {
            // Address 0 is rejected here, before any native call, with an
            // ArgumentOutOfRangeException instead of a result code.
            if (deviceAddress == 0)
            {
                throw new ArgumentOutOfRangeException("deviceAddress", "deviceAddress value of 0 is not valid");
            }

            IntPtr eventCallbackPtr = IntPtr.Zero;

            if (eventCallback != null)
            {
                eventCallbackPtr =
                  Marshal.GetFunctionPointerForDelegate(eventCallback);
            }
            
            // The direct extern would need the caller to convert the callback itself; here a null
            // delegate is sent as IntPtr.Zero.
            return XnpSetupConnection(linkHandle, deviceAddress, eventCallbackPtr);

        }

        /// <summary>
        /// Installs hooks on a link for raw received and sent data. Either delegate may be null,
        /// which sends IntPtr.Zero for that hook.
        /// </summary>
        public static int CallSetRawCallbacks(uint linkHandle, XnpRawReceiveCallback rawReceiveCallback,
            XnpRawSendCallback rawSendCallback)
        {
            IntPtr rawReceiveCallbackPtr = IntPtr.Zero;

            IntPtr rawSendCallbackPtr = IntPtr.Zero;

            if (rawReceiveCallback != null)
            {
                rawReceiveCallbackPtr =
                  Marshal.GetFunctionPointerForDelegate(rawReceiveCallback);
            }

            if (rawSendCallback != null)
            {
                rawSendCallbackPtr =
                  Marshal.GetFunctionPointerForDelegate(rawSendCallback);
            }

            return SetRawCallbacks(linkHandle, rawReceiveCallbackPtr, rawSendCallbackPtr);
        }

        /// <summary>
        /// Creates a serial link without a connect timeout or a client address; only linkHandle is
        /// written back. The port name gets the same device path prefix as the connect and switch
        /// calls.
        /// </summary>
        public static int CallXnpCreateLinkCirronet(string comPortName, sbyte networkNumber, byte lockoutKey,
            XnpEventCallback eventCallback, XnpConnectCallback connectCallback, ref uint linkHandle,
            uint pingTimeout, XnpClientCirronetCarrierDetectMethod carrierDetectMethod)
        {
            IntPtr eventCallbackPtr = IntPtr.Zero;

            if (eventCallback != null)
            {
                eventCallbackPtr =
                  Marshal.GetFunctionPointerForDelegate(eventCallback);
            }

            IntPtr connectCallbackPtr = IntPtr.Zero;

            if (connectCallback != null)
            {
                connectCallbackPtr =
                  Marshal.GetFunctionPointerForDelegate(connectCallback);
            }

            return XnpCreateLinkCirronet(String.Format("\\\\.\\{0}", comPortName), networkNumber,
                lockoutKey, eventCallbackPtr, connectCallbackPtr,
                ref linkHandle, pingTimeout, carrierDetectMethod);

        }

        /// <summary>
        /// TCP form of link creation. It has no connect timeout and no client address, and
        /// tcpPingTimeout is required here instead of falling back to DefaultTcpClientPing.
        /// </summary>
        public static int CallXnpCreateLinkTcp(String ipAddress, String ipPort, 
            XnpEventCallback eventCallback, XnpConnectCallback connectCallback, ref uint linkHandle, 
            uint tcpPingTimeout)
        {
            IntPtr eventCallbackPtr = IntPtr.Zero;
            if (eventCallback != null)
            {
                eventCallbackPtr = Marshal.GetFunctionPointerForDelegate(eventCallback);
            }

            IntPtr connectCallbackPtr = IntPtr.Zero;

            if (connectCallback != null)
            {
                connectCallbackPtr = Marshal.GetFunctionPointerForDelegate(connectCallback);
            }

            return XnpCreateLinkTcp(ipAddress, ipPort, eventCallbackPtr, connectCallbackPtr,
                ref linkHandle, tcpPingTimeout);
        }

        /// <summary>
        /// Registers tracing hooks for a link: one callback answers whether a trace mask and
        /// channel are active, and the other receives trace event bytes.
        /// </summary>
        public static int CallSetClientTraceCallbacks(uint linkHandle, 
            XnpClientIsTraceActiveCallback isTraceActiveCallback, 
            XnpClientTraceEventCallback traceEventCallback)
        {
            IntPtr isTraceActiveCallbackPtr = IntPtr.Zero;

            if (isTraceActiveCallback != null)
            {
                isTraceActiveCallbackPtr =
                  Marshal.GetFunctionPointerForDelegate(isTraceActiveCallback);
            }

            IntPtr traceEventCallbackPtr = IntPtr.Zero;

            if (traceEventCallback != null)
            {
                traceEventCallbackPtr =
                  Marshal.GetFunctionPointerForDelegate(traceEventCallback);
            }

            return SetClientTraceCallbacks(linkHandle, isTraceActiveCallbackPtr, traceEventCallbackPtr);

        }

        /// <summary>
        /// Removes a per-device connection for this link handle and device address. Unlike the
        /// setup wrapper, this one does not check for address 0.
        /// </summary>
        public static int CallXnpDeleteConnection(uint linkHandle, uint deviceAddress)
        {
            return XnpDeleteConnection(linkHandle, deviceAddress);
        }

        /// <summary>
        /// requestLength tells native code how many bytes of requestBuffer to send. The caller
        /// allocates responseBuffer, and the number of response bytes comes back in responseLength.
        /// </summary>
        public static int CallXnpSendRequest(uint linkHandle, uint deviceAddress,
            int requestLength, byte[] requestBuffer, out int responseLength, byte[] responseBuffer,
            int useXnpCounter)
        {
            return XnpSendRequest(linkHandle, deviceAddress, requestLength, requestBuffer, 
                out responseLength, responseBuffer, useXnpCounter);
        }

        /// <summary>
        /// Sends eventLength bytes of eventBuffer to the device as an event; no response buffer is
        /// involved, only the result code.
        /// </summary>
        public static int CallXnpSendEvent(uint linkHandle, uint deviceAddress,
            int eventLength, byte[] eventBuffer, int useXnpCounter)
        {
            return XnpSendEvent(linkHandle, deviceAddress, eventLength, eventBuffer, useXnpCounter);
        }

        /// <summary>
        /// Moves an existing link handle onto a TCP endpoint, with separate connect and ping
        /// timeouts.
        /// </summary>
        public static int CallSwitchLinkToTcp(uint linkHandle, String ipAddress, String ipPort,
            uint connectTimeout, uint pingTimeout)
        {
            return SwitchLinkToTcp(linkHandle, ipAddress, ipPort, connectTimeout, pingTimeout);
        }

        public static int CallSwitchLinkToCirronet(uint linkHandle, String comPortName,
            sbyte networkNumber, byte lockoutKey, uint connectTimeout, uint pingTimeout, 
            XnpClientCirronetCarrierDetectMethod carrierDetectMethod)
        {
            // Uses the same device path prefix as the other serial calls; the port name is not
            // checked before formatting.
            String fullComPortPath = String.Format("\\\\.\\{0}", comPortName);
            return SwitchLinkToCirronet(linkHandle, fullComPortPath, networkNumber, lockoutKey,
                connectTimeout, pingTimeout, carrierDetectMethod);
        }
        
        /// <summary>
        /// Activates an existing link handle within timeout; the native call writes the client
        /// address back through the ref argument.
        /// </summary>
        public static int CallXnpActivateLink(uint linkHandle, uint timeout, ref uint clientAddress)
        {
            return XnpActivateLink(linkHandle, timeout, ref clientAddress);
        }

        /// <summary>
        /// Disconnects the link identified by the handle and returns the native result code as it
        /// is.
        /// </summary>
        public static int CallXnpDisconnectLink(uint linkHandle)
        {
            return XnpDisconnectLink(linkHandle);
        }

        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int XnpSetupConnection(uint linkHandle, uint deviceAddress,
            IntPtr eventCallback);

        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int XnpDeleteConnection(uint linkHandle, uint deviceAddress);

        /// <summary>
        /// SizeParamIndex 2 ties the marshaled length of requestBuffer to requestLength, and
        /// SizeParamIndex 4 ties responseBuffer to responseLength.
        /// </summary>
        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int XnpSendRequest(uint linkHandle, uint deviceAddress, 
            int requestLength, [MarshalAs(UnmanagedType.LPArray, SizeParamIndex=2)] byte[] requestBuffer, 
            out int responseLength, [MarshalAs(UnmanagedType.LPArray, SizeParamIndex = 4)] byte[] responseBuffer, 
            int useXnpCounter);

        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int XnpSendEvent(uint linkHandle, uint deviceAddress, 
            int eventLength, [MarshalAs(UnmanagedType.LPArray, SizeParamIndex = 3)] byte[] eventBuffer, 
            int useXnpCounter);

        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int SetRawCallbacks(uint linkHandle, IntPtr rawReceiveCallback,
            IntPtr rawSendCallback);

        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int SetClientTraceCallbacks(uint linkHandle, IntPtr isTraceActiveCallback,
            IntPtr traceEventCallback);

        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int XnpCreateLinkCirronet([In, MarshalAs(UnmanagedType.LPWStr)] String comPortName,
            sbyte networkNumber, byte lockoutKey, IntPtr eventCallback, IntPtr connectCallback, 
            ref uint linkHandle, uint pingTimeout, XnpClientCirronetCarrierDetectMethod carrierDetectMethod);
        
        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int XnpCreateLinkTcp([In, MarshalAs(UnmanagedType.LPStr)] String ipAddress,
            [In, MarshalAs(UnmanagedType.LPStr)] String ipPort, IntPtr eventCallback, 
            IntPtr connectCallback, ref uint linkHandle, uint pingTimeout);

        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int SwitchLinkToTcp(uint linkHandle, [In, MarshalAs(UnmanagedType.LPStr)] String ipAddress, 
            [In, MarshalAs(UnmanagedType.LPStr)] String ipPort, uint connectTimeout, uint pingTimeout);

        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int SwitchLinkToCirronet(uint linkHandle, [In, MarshalAs(UnmanagedType.LPWStr)] String comPortName,
            sbyte networkNumber, byte lockoutKey, uint connectTimeout, uint pingTimeout,
            XnpClientCirronetCarrierDetectMethod carrierDetectMethod);

        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int XnpActivateLink(uint linkHandle, uint timeout, ref uint clientAddress);

        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int XnpDisconnectLink(uint linkHandle);

        /// <summary>
        /// Native code fills protocolTag in the caller's StringBuilder. protocolTagSize is passed
        /// by reference so the native side can both read and write it, and protocolVersion is
        /// output only.
        /// </summary>
        [DllImport(LibName, CallingConvention = CallingConvention.Cdecl, SetLastError = false)]
        public static extern int XnpGetServerProtocolInfo(uint linkHandle,
            [Out, MarshalAs(UnmanagedType.LPStr)] StringBuilder protocolTag, 
            ref int protocolTagSize,
            out ushort protocolVersion);

        /// <summary>
        /// Native code invokes this with a client address. It is declared StdCall, so the native
        /// side must call it with that convention.
        /// </summary>
        [UnmanagedFunctionPointer(CallingConvention.StdCall)]
        internal delegate void XnpConnectCallback(uint clientAddress);

        /// <summary>
        /// Delivers an event for deviceAddress; SizeParamIndex 1 makes length bytes of the native
        /// buffer marshal into the managed array.
        /// </summary>
        [UnmanagedFunctionPointer(CallingConvention.StdCall)]
        internal delegate void XnpEventCallback(uint deviceAddress, int length, 
           [MarshalAs(UnmanagedType.LPArray, SizeParamIndex = 1)] byte[] buffer);

        /// <summary>
        /// Raw receive hook: it is given receivedLength bytes, and the handler returns a length and
        /// a buffer through the out parameters.
        /// </summary>
        [UnmanagedFunctionPointer(CallingConvention.StdCall)]
        internal delegate void XnpRawReceiveCallback(int receivedLength,
            [MarshalAs(UnmanagedType.LPArray, SizeParamIndex = 0)] byte[] receivedBuffer,
            out int modifiedLength, out byte[] modifiedBuffer);

        /// <summary>
        /// Raw send hook with the same shape as the receive hook: it gets sendLength bytes and
        /// returns a length and a buffer through the out parameters.
        /// </summary>
        [UnmanagedFunctionPointer(CallingConvention.StdCall)]
        internal delegate void XnpRawSendCallback(int sendLength,
            [MarshalAs(UnmanagedType.LPArray, SizeParamIndex = 0)] byte[] sendBuffer,
            out int modifiedLength, out byte[] modifiedBuffer);

        /// <summary>
        /// Returns whether tracing is active for the given trace mask and channel.
        /// </summary>
        [UnmanagedFunctionPointer(CallingConvention.StdCall)]
        internal delegate bool XnpClientIsTraceActiveCallback(uint traceMask, ushort channel);

        /// <summary>
        /// traceEventLength sets how many bytes of the native trace buffer marshal into
        /// traceEventBuffer.
        /// </summary>
        [UnmanagedFunctionPointer(CallingConvention.StdCall)]
        internal delegate void XnpClientTraceEventCallback(uint traceMask, ushort channel,
            int traceEventLength, 
            [MarshalAs(UnmanagedType.LPArray, SizeParamIndex = 2)] Byte[] traceEventBuffer);

        /// <summary>Parses the XNP client result.</summary>
        /// <param name="result">The integer interop XNP client result.</param>
        /// <returns>A string representation of the <b>enum</b>.</returns>
        public static String ParseXnpClientResult(int result)
        {
            // The integer is cast to the enum without any range check. An undefined value still
            // reaches the enum overload and ends up as "Unknown error".
            return ParseXnpClientResult((XnpClientResult)result);
        }

        /// <summary>Parses the XNP client result.</summary>
        /// <param name="result">The XNP client result.</param>
        /// <returns>A string representation of the <b>enum</b>.</returns>
        public static String ParseXnpClientResult(XnpClientResult result)
        {
            string value = "Unknown error";
            // Each defined value is compared with result. The text stays "Unknown error" when none
            // of them match.
            Array values = Enum.GetValues(typeof(XnpClientResult));

            if (values != null && values.Length > 0)
            {
                foreach (XnpClientResult item in values)
                {
                    // The loop does not stop at a match, so if several names share one value, the
                    // last one in GetValues order sets the text.
                    if (item == result)
                    {
                        value = String.Format("{0}", item);
                    }
                }                
            }
            // The second placeholder formats the enum itself, which shows its name when it is
            // defined and its number otherwise. For example, an undefined 99 gives
            // "XnpClientResult: Unknown error (99)".
            return String.Format("XnpClientResult: {0} ({1})", value, result);
        }
    }
}
