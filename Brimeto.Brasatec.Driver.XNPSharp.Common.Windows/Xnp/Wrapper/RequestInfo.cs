/*
 * Carries the outcome of one request: a status, optional error details and the command handle it
 * belongs to. Every constructor chains to the three-argument one, which defaults the error to null
 * and the handle to 0 when they are not given. IsOk looks only at the status, and ToString adds
 * error details only when an error is held.
 */
using System;
using Brimeto.Core.XnpProtocol;

namespace Brimeto.Xnp.Wrapper
{
    internal class RequestInfo : IRequestInfo
    {
        private RequestStatus status;
        private GenericError errorInfo;
        private byte commandHandle;

        public RequestInfo()
            : this(RequestStatus.Ok, null, 0)
        { }

        /// <summary>
        /// The header's CommandHandle is narrowed to byte by the cast, and its status is taken over
        /// as is.
        /// </summary>
        public RequestInfo(FiHeader fiHeader)
            : this(fiHeader.RequestStatus, null, (byte)fiHeader.CommandHandle)
        { }

        public RequestInfo(RequestStatus requestStatus) 
            : this(requestStatus, null, 0)
        { }

        public RequestInfo(RequestStatus requestStatus, GenericError errorInfo)
            : this(requestStatus, errorInfo, 0)
        { }

        public RequestInfo(RequestStatus status, GenericError errorInfo, byte commandHandle)
        {
            Status = status;
            ErrorInfo = errorInfo;
            CommandHandle = commandHandle;
        }

        public RequestStatus Status
        {
            get { return status; }
            protected set { status = value; }
        }

        public GenericError ErrorInfo
        {
            get { return errorInfo; }
            protected set { errorInfo = value; }
        }

        public byte CommandHandle
        {
            get { return commandHandle; }
            // Unlike Status and ErrorInfo, the handle has a public setter, so callers can assign
            // it after construction.
            set { commandHandle = value; }
        }

        public bool IsOk
        {
            get
            {
                return Status == RequestStatus.Ok;
            }
        }

        /// <summary>
        /// The format is "[handle] [status]", with error code and string appended inside the second
        /// brackets when ErrorInfo is set; for example, handle 3 with status Ok and no error gives
        /// "[3] [Ok]".
        /// </summary>
        public override String ToString()
        {
            if (this.errorInfo !=null )
            {
                return String.Format("[{0}] [{1}, {2}, {3}]", this.commandHandle, this.status.ToString(), this.errorInfo.ErrorCode, this.errorInfo.ErrorString);

            }
            else
            {
                return String.Format("[{0}] [{1}]", this.commandHandle, this.status.ToString());
            }
        }
    }
}
