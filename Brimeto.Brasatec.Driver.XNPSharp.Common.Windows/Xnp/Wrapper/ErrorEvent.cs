using System;

using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.XnpProtocol;

namespace Brimeto.Xnp.Wrapper
{
    /// <summary>
    /// Wraps error events.
    /// </summary>
    /// <remarks>
    /// All incoming error events are wrapped into this class. Holds the incoming fiHeader <b>and</b> the errorInfo if available.
    /// </remarks>
    internal class ErrorEvent : DeviceFuncBase, IEventData
    {
        /// <summary>
        /// The fiHeader from an incoming message.
        /// </summary>
        private FiHeader fiHeader;
        /// <summary>
        /// The error info to hold from an incoming message.
        /// </summary>
        private GenericError errorInfo;

        /// <summary>
        /// Holds the fiHeader from an incoming message.
        /// </summary>
        public FiHeader EventFiHeader
        {
            get { return fiHeader; }
            protected set { fiHeader = value; }
        }

        /// <summary>
        /// Holds the error info from an incoming message.
        /// </summary>
        public GenericError ErrorInfo
        {
            get { return errorInfo; }
            protected set { errorInfo = value; }
        }

        public bool IsOk
        {
            get
            {
                // This reads the header directly, so it needs EventFiHeader to be non-null.
                return EventFiHeader.RequestStatus == RequestStatus.Ok;
            }
        }

        /// <summary>
        /// Empty constructor.
        /// </summary>
        /// <remarks>
        /// Does nothing.
        /// </remarks>
        public ErrorEvent() : this(null,null) {}

        /// <param name="fiHeader">The header of an incoming message.</param>
        public ErrorEvent(FiHeader fiHeader)
            : this(fiHeader, null)
        {
        }

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="fiHeader">The header of an incoming message.</param>
        /// <param name="errorInfo">The error event of an incoming message.</param>
        public ErrorEvent(FiHeader fiHeader, GenericError errorInfo)
        {
            EventFiHeader = fiHeader;
            ErrorInfo = errorInfo;
        }

        #region IMessage Members

        /// <summary>
        /// See IMessage.IsInternal.
        /// </summary>
        public override bool IsInternal
        {
            // Error events are always reported as external events.
            get { return false; }
        }

        /// <summary>
        /// See IMessage.MessageType.
        /// </summary>
        public override CalrivoFIMessageType MessageType
        {
            // The type is always Event, whatever status the header holds.
            get { return CalrivoFIMessageType.Event; }
        }

        #endregion

        #region Unused Members
        /// <summary>
        /// Not used.
        /// </summary>
        public override byte Func_Id
        {
            // These members throw if read, so callers must not treat an ErrorEvent as a function
            // call.
            get { throw new NotImplementedException(); }
        }

        /// <summary>
        /// Not used.
        /// </summary>
        public override string Func_Name
        {
            get { throw new NotImplementedException(); }
        }

        /// <summary>
        /// Not used.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { throw new NotImplementedException(); }
        }
        #endregion

        #region ToString
        public override string ToString()
        {
            if (this.errorInfo != null)
            {
                // The error code is cast to ushort so it prints as a number, for example "[Ok, 12]
                // text".
                return string.Format("[{0}, {1}] {2}", this.fiHeader.RequestStatus, (ushort)this.errorInfo.ErrorCode, this.errorInfo.ErrorString);

            }
            else
            {
                // This reads the header's status, so it needs a non-null header even when there is
                // no error info.
                return string.Format("[{0}] No additional info.", this.fiHeader.RequestStatus);
            }
        }

        #endregion
    }
}
