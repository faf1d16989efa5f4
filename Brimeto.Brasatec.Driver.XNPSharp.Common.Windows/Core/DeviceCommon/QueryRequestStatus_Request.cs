using System;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Core.XnpProtocol;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{
    /// <summary>
    /// Request type for QueryRequestStatus
    /// </summary>
    [Brimeto.Types.Request]
    internal class QueryRequestStatus_Request : DeviceRequest<QueryRequestStatus_Request>
    {
        /// <summary>
        /// These five fields identify an earlier request whose status is being asked for: its
        /// message type, interface, message id, command handle and source address.
        /// </summary>
        private FiMessageType _requestMessageType;
        private TU8 _requestInterfaceId;
        private TU8 _requestMessageId;
        private TU8 _requestCommandHandle;
        private TU16 _sourceAddress;

        /// <summary>
        ///  QueryRequestStatus : DeviceCommon:5
        /// </summary>
        public const byte Id = 5;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        public QueryRequestStatus_Request()
        {
            // None is the default until the caller names the message type of the request being
            // queried.
            _requestMessageType = FiMessageType.None;
            // The identifying fields start as default instances rather than null.
            _requestInterfaceId = new TU8();
            _requestMessageId = new TU8();
            _requestCommandHandle = new TU8();
            _sourceAddress = new TU16();
        }

        /// <summary>
        /// Constructor to initialize all members
        /// </summary>
        /// <param name="requestMessageType"> </param>
        /// <param name="requestInterfaceId"> </param>
        /// <param name="requestMessageId"> </param>
        /// <param name="requestCommandHandle"> </param>
        /// <param name="sourceAddress"> </param>
        public QueryRequestStatus_Request(FiMessageType requestMessageType, TU8 requestInterfaceId, TU8 requestMessageId, TU8 requestCommandHandle, TU16 sourceAddress)
        {
            // All five values are stored by reference exactly as passed.
            _requestMessageType = requestMessageType;
            _requestInterfaceId = requestInterfaceId;
            _requestMessageId = requestMessageId;
            _requestCommandHandle = requestCommandHandle;
            _sourceAddress = sourceAddress;
        }

        #endregion


        #region Response & Play Class Members
        /// <summary>
        /// Type of XNP messages
        /// </summary>
        public FiMessageType RequestMessageType
        {
            get { return _requestMessageType; }
            set { _requestMessageType = value; }
        }
        /// <summary>
        /// XNP message interface id
        /// </summary>
        public TU8 RequestInterfaceId
        {
            get { return _requestInterfaceId; }
            set { _requestInterfaceId = value; }
        }
        /// <summary>
        /// XNP message message id
        /// </summary>
        public TU8 RequestMessageId
        {
            get { return _requestMessageId; }
            set { _requestMessageId = value; }
        }
        /// <summary>
        /// XNP message command handle
        /// </summary>
        public TU8 RequestCommandHandle
        {
            get { return _requestCommandHandle; }
            set { _requestCommandHandle = value; }
        }
        /// <summary>
        /// Source address of the command
        /// </summary>
        public TU16 SourceAddress
        {
            get { return _sourceAddress; }
            set { _sourceAddress = value; }
        }

        /// <summary>
        /// Indicates whether this message is internal
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            // This is the only request in this namespace flagged internal, the same as its
            // response.
            get { return true; }
        }

        /// <summary>
        /// Func_Id 
        /// </summary>
        public override byte Func_Id
        {
            // Must match Id and QueryRequestStatus_Response.Func_Id (5).
            get { return 5; }
        }

        /// <summary>
        /// Func_Name
        /// </summary>
        public override string Func_Name
        {
            get { return "QueryRequestStatus"; }
        }

        /// <summary>
        /// Partition in which this message is available
        /// </summary>
        public override byte Func_InterfaceId
        {
            // Interface 2, the same partition as the log messages.
            get { return 2; }
        }

        /// <summary>
        /// The default Time Out.
        /// </summary>    
        public override TU16 DefaultTimeOut
        {
            // Timeout 3, the largest default among these messages.
            get { return (TU16)(ushort)3; }
        }
        #endregion
    }
}
