/*
 * Turns parsed XNP frame headers and request results into objects and text. The header's message
 * type picks one of four function registries in DeviceSetupHelper. Its interface and message ids
 * form the lookup key. The runtime type of the registered prototype is then used to create a fresh
 * function object. Request status and error info are rendered as readable strings, with the status
 * choosing which error-code enumeration names the numeric code.
 */
using System;
using Brimeto.Core;
using Brimeto.Core.Error;
using Brimeto.Core.WirelessNetworking;
using Brimeto.Core.XnpProtocol;
using Brimeto.Types.Devices;
using Brimeto.Xnp.Wrapper.Reflection;
using Brimeto.Xnp.XnpClient.Interop;

namespace Brimeto.Xnp.Wrapper.Helpers
{
    /// <summary>
    /// Helper methods
    /// </summary>
    internal static class XnpExtensions
    {
        /// <summary>
        /// Formats every header field into one line with no checks, so a null header throws on the
        /// first field access.
        /// </summary>
        public static string Dump(this FiHeader fiHead)
        {
            return string.Format("Status: {0}, Type: {1}, hdl: {2}, ifId: {3}, msgId: {4}, TimeOut: {5}, Off: {6}",
                                 fiHead.RequestStatus, fiHead.MessageType, fiHead.CommandHandle, fiHead.InterfaceId,
                                 fiHead.MessageId, fiHead.Timeout, fiHead.DataOffset);
        }

        /// <summary>
        /// Helper method which returns a DeviceFuncBase object corresponding
        /// to the specific function plus the rest of the received data useful
        /// for the user.
        /// </summary>
        /// <param name="fiHeader">
        /// The parsed header, in order to get the right function type.
        /// </param>
        /// <returns>
        /// A DeviceFuncBase or one of its children.
        /// </returns>
        public static DeviceFuncBase GetDeviceFuncBase(this FiHeader fiHeader)
        {
            DeviceFuncBase function = null;
            Type type = fiHeader.GetDeviceFuncBaseType();
            if (type != null)
            {
                // A new instance of the registered type is built rather than handing out the
                // shared prototype, so callers can fill it without touching the registry.
                // Activator.CreateInstance needs a public parameterless constructor on that type.
                function = (DeviceFuncBase)Activator.CreateInstance(type);
            }
            // Null when the header is null or no function is registered for its key.
            return function;
        }

        public static Type GetDeviceFuncBaseType(this FiHeader fiHeader)
        {
            // For the right way to evaluate function base we need
            // to parse full header
            if (fiHeader != null)
            {
                bool result = false;
                DeviceFuncBase _deviceFuncBase = null;

                FiMessageType ftype = fiHeader.MessageType;
                // Only the four listed message types are looked up; any other type leaves result
                // false and the method returns null.
                switch (ftype)
                {
                    case FiMessageType.ClientEvent:
                        // Both ids are cast to byte before the key is built, so only their low 8
                        // bits count; for example InterfaceId 3 and MessageId 5 give key
                        // 0x00030005.
                        result = DeviceSetupHelper.ClientEventFunctions.
                            TryGetValue(FunctionMap.GetKey((byte)fiHeader.InterfaceId, (byte)fiHeader.MessageId), out _deviceFuncBase);
                        break;

                    case FiMessageType.DeviceEvent:
                        result = DeviceSetupHelper.DeviceEventFunctions.
                            TryGetValue(FunctionMap.GetKey((byte)fiHeader.InterfaceId, (byte)fiHeader.MessageId), out _deviceFuncBase);
                        break;

                    case FiMessageType.Request:
                        result = DeviceSetupHelper.RequestFunctions.
                            TryGetValue(FunctionMap.GetKey((byte)fiHeader.InterfaceId, (byte)fiHeader.MessageId), out _deviceFuncBase);
                        break;

                    case FiMessageType.Response:
                        result = DeviceSetupHelper.ResponseFunctions.
                            TryGetValue(FunctionMap.GetKey((byte)fiHeader.InterfaceId, (byte)fiHeader.MessageId), out _deviceFuncBase);
                        break;
                }


                if (result)
                {
                    // The caller gets the prototype's runtime type, which may be a subclass of
                    // DeviceFuncBase.
                    return _deviceFuncBase.GetType();
                }
            }

            return null;
        }

        #region String/Error conversions

        public static string ErrorCodeToString(this IRequestInfo requestInfo)
        {
            return ErrorCodeToString(requestInfo.Status, requestInfo.ErrorInfo);
        }

        public static string ErrorCodeToString(RequestStatus status, GenericError error)
        {
            if (error != null)
            {
                // The status selects which enumeration interprets the low byte of the error code.
                // A value with no matching name prints as its number through Enum.ToString.
                switch (status)
                {
                    case RequestStatus.ClientSoftwareError:
                        return ((ClientSwErrorCode) (byte) error.ErrorCode).ToString();

                    case RequestStatus.CriticialExepctionError:
                        return ((CriticalExceptionErrorCode) (byte) error.ErrorCode).ToString();

                    case RequestStatus.ProtocolError:
                        return ((ProtocolErrorCode) (byte) error.ErrorCode).ToString();

                    case RequestStatus.RuntimeError:
                        return ((RuntimeErrorCode) (byte) error.ErrorCode).ToString();

                    case RequestStatus.XnpClientError:
                        return ((XnpClientResult) (byte) error.ErrorCode).ToString();

                    // Other statuses, including success, yield an empty string.
                    default:
                        return string.Empty;
                }
            }
            else
            {
                return string.Empty;
            }
        }

        #endregion

        /// <summary>
        /// Utility method to dump an IRequestInfo to string. For errors also error code and message are dumped.
        /// </summary>
        public static string Dump(this IRequestInfo requestInfo)
        {
            // A null request gives an empty string, and a successful one shows only its status.
            if (requestInfo != null)
            {
                if (requestInfo.IsOk)
                {
                    return String.Format("RequestStatus: {0}", requestInfo.Status);
                }
                return DumpError(requestInfo.Status, requestInfo.ErrorInfo);
            }
            return String.Empty;
        }

        /// <summary>
        /// Utility method that returns a string with error code/string for requests with errors
        /// </summary>
        public static string DumpError(RequestStatus status, GenericError error)
        {
            // With no error info, the code and message both print as Unknown and the code-name
            // part is empty.
            return String.Format("RequestStatus: {0}, ErrorCode: ({1}) {2}, Message: {3}", status, 
                (error != null) ? error.ErrorCode.ToString() : "Unknown", ErrorCodeToString(status, error), 
                    (error != null) ? error.ErrorString.ToString() : "Unknown");
        }
    }
}
