/*
 * Turns failure results from the XNP layer into exceptions for the driver's callers. A request
 * status, an optional GenericError and a message go through MapToException. It folds the message
 * into the error text and hands off to the overridable InternalMapToException, which picks an
 * exception type and text per status and passes several statuses to private helpers that keep the
 * device's error code. A separate overload maps low-level XNP client results to connection
 * exceptions. Subclasses also supply the driver's name and its connection options.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Schema;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.XnpProtocol;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Core.Windows;
using Brimeto.Types;
using Brimeto.Xnp.XnpClient.Interop;

namespace Brimeto.Brasatec.Driver.XNPCommon
{
    abstract partial class DriverBase : Brimeto.Brasatec.DriverCommon.Core.Windows.DriverBase
    {
        #region ToBeImplemented


        /// <summary>
        /// Subclasses list the connection types, the disconnect modes and, per connection type, the
        /// parameter types they accept.
        /// </summary>
        public abstract IEnumerable<ConnectionType> ListAllConnectionTypes();
        public abstract IEnumerable<DisconnectMode> ListAllDisconnectModes();
        public abstract IEnumerable<ConnectionParameterType> ListAllConnectionParameterTypes(ConnectionType connectionType);
        public abstract string Name();

        /// <summary>
        /// The license is only forwarded to the base driver.
        /// </summary>
        protected DriverBase(IApplicationLicense license):base(license)
        {         
        }


        /// <summary>
        /// Rewrites the error text in place as the message, then the earlier text in parentheses,
        /// then a space: message "Read" with ErrorString "E5" becomes "Read(E5) ". Because the
        /// caller's GenericError object is modified, mapping the same instance twice nests the text
        /// again. A null GenericError is replaced by a fresh one so the mapping still runs.
        /// </summary>
        public BrasatecException MapToException( RequestStatus status,  GenericError genericError,  string message,  List<string> rootCauses)
        {
            if (genericError is null)
            {
                genericError = new GenericError();
            }

            genericError.ErrorString = (TStringA)$"{message}({genericError.ErrorString}) ";
            return InternalMapToException(status, genericError, rootCauses);

        }

        public BrasatecException MapToException(RequestStatus status, GenericError genericError, List<string> rootCauses)
        {
            // Passes no extra message text, so the error text only gains the parentheses and the
            // trailing space.
            return MapToException(status, genericError, "", rootCauses);
        }

        /// <summary>
        /// Virtual so a derived driver can change the mapping. Failed, PermanentHardwareError,
        /// LinkDown and XnpClientError carry code 0 whatever the device reported, and Busy drops
        /// the error text. Any status not listed yields null, so the caller gets no exception
        /// object for it.
        /// </summary>
        protected virtual BrasatecException InternalMapToException(RequestStatus status, GenericError genericError, List<string> rootCauses)
        {
            // Needed here too because derived classes can call this method directly without going
            // through MapToException.
            if (genericError is null)
            {
                genericError = new GenericError();
            }

            var errorString = (string)genericError.ErrorString;
            switch (status)
            {
                case RequestStatus.Ok:
                    // An Ok status that reaches this point is still reported, and the device's
                    // error code is kept.
                    return new BrasatecException("Unexpected Exception, RequestStatus = OK " + errorString,
                        (byte)genericError.ErrorCode);
                case RequestStatus.Failed:
                    return new BrasatecException("Operation failed " + errorString, 0);
                case RequestStatus.Busy:
                    return new SensorBusyException();
                case RequestStatus.Aborted:
                    return new OperationCanceledException("Operation has been canceled" + errorString);
                case RequestStatus.Timeout:
                    return new OperationTimeoutException("Operation timed out " + errorString);
                case RequestStatus.ProtocolError:
                    return HandleProtocolError(genericError);
                case RequestStatus.RuntimeError:
                    return HandleRuntimeError(genericError);
                case RequestStatus.PermanentHardwareError:
                    return new BrasatecException("Permanent Hardware Error " + errorString, 0);
                case RequestStatus.CriticialExepctionError:
                    return HandleCriticalException(genericError);
                case RequestStatus.ClientSoftwareError:
                    return HandleClientSoftwareError(genericError);
                case RequestStatus.CapabilityError:
                    return HandleCapabilityError(genericError, rootCauses);
                case RequestStatus.LinkDown:
                    return new BrasatecException("Link Down " + errorString, 0);
                case RequestStatus.XnpClientError:
                    return new BrasatecException("Error in XNP-Client " + errorString, 0);
                default:
                    return null;
            }
        }

        /// <summary>
        /// Only a fixed text per client result is produced; no device error text or code is
        /// attached, and unknown results fall to a generic message.
        /// </summary>
        internal BrasatecException MapToException(XnpClientResult result)
        {
            switch (result)
            {
                case XnpClientResult.NotConnected:
                    return new ConnectionException("Not Connected");
                case XnpClientResult.Error:
                    return new ConnectionException("Error");
                case XnpClientResult.InvalidPointer:
                    return new ConnectionException("Invalid Pointer");
                case XnpClientResult.InvalidLink:
                    return new ConnectionException("Invalid Link");
                case XnpClientResult.InvalidParameter:
                    return new ConnectionException("Invalid parameter");
                case XnpClientResult.Exception:
                    return new ConnectionException("Exception");
                case XnpClientResult.WrongAddress:
                    return new ConnectionException("Wrong Address");
                case XnpClientResult.AllocationError:
                    return new ConnectionException("Allocation Error");
                default:
                    return new ConnectionException("Xnp Client Error ");
            }
        }
        #endregion

        #region private

        /// <summary>
        /// The three helpers below differ only in their prefix; each keeps the device's error code,
        /// narrowed to a byte.
        /// </summary>
        private static BrasatecException HandleClientSoftwareError(GenericError genericError)
        {
            var errorString = (string)genericError.ErrorString;
            var errorCode = (byte)genericError.ErrorCode;
            return new BrasatecException($"Client software error {errorString}", errorCode);
        }

        private static BrasatecException HandleRuntimeError(GenericError genericError)
        {
            var errorString = (string)genericError.ErrorString;
            var errorCode = (byte)genericError.ErrorCode;
            return new BrasatecException($"Runtime error {errorString}", errorCode);
        }

        private static BrasatecException HandleCriticalException(GenericError genericError)
        {
            var errorString = (string)genericError.ErrorString;
            var errorCode = (byte)genericError.ErrorCode;
            return new BrasatecException($"Critical exception {errorString}", errorCode);
        }

        /// <summary>
        /// When the list is non-empty, root causes are appended straight after the error text: text
        /// "X" with causes a and b gives "Capability Error XRootCauses: a, b". A null or empty list
        /// leaves the text unchanged.
        /// </summary>
        private static BrasatecException HandleCapabilityError(GenericError genericError, List<string> rootCauses)
        {

            var errorString = (string)genericError.ErrorString;
            var errorCode = (byte)genericError.ErrorCode;
            if (rootCauses?.Count > 0)
            {
                errorString += "RootCauses: ";
                errorString += string.Join(", ", rootCauses.ToArray());
            }

            return new BrasatecException($"Capability Error {errorString}", errorCode);
        }
        #endregion
    }
}
