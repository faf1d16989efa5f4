using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.XnpProtocol;

namespace Brimeto.Core.DeviceCommon
{
    /// <summary>
    /// Response type for QueryRequestStatus
    /// </summary>
    [Brimeto.Types.Response]
    internal class QueryRequestStatus_Response : DeviceResponse<QueryRequestStatus_Response>
    {
        /// <summary>
        /// The status reported for the queried request.
        /// </summary>
        private QueryStatus _requestStatus;

        /// <summary>
        ///  QueryRequestStatus : DeviceCommon:5
        /// </summary>
        public const byte Id = 5;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        public QueryRequestStatus_Response()
        {
            // None is the value until a reply has been parsed or a status assigned.
            _requestStatus = QueryStatus.None;
        }

        /// <summary>
        /// Constructor to initialize all members
        /// </summary>
        /// <param name="status"> </param>
        public QueryRequestStatus_Response(QueryStatus status)
        {
            _requestStatus = status;
        }

        #endregion


        #region Response & Play Class Members
        /// <summary>
        /// Request status
        /// </summary>
        public QueryStatus Status
        {
            get { return _requestStatus; }
            set { _requestStatus = value; }
        }

        /// <summary>
        /// Indicates whether this message is internal
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            // Internal, matching QueryRequestStatus_Request.
            get { return true; }
        }

        /// <summary>
        /// Func_Id 
        /// </summary>
        public override byte Func_Id
        {
            // Must stay equal to Id and to the request's Func_Id 5.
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
            // Interface 2, shared by this namespace.
            get { return 2; }
        }

        /// <summary>
        /// The default Time Out.
        /// </summary>    
        public override TU16 DefaultTimeOut
        {
            // Timeout 3, the same as the request.
            get { return (TU16)(ushort)3; }
        }


        /// <summary>
        /// ToBinaryStream
        /// </summary>
        /// <param name="writer"> </param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The enum is boxed to object because WriteEnum takes it in that form, with the
                // type given as the generic argument.
                CalrivoSerializeRoot.WriteEnum<QueryStatus>((object)_requestStatus, writer);
            }
            catch
            {
                throw;
            }
        }

        /// <summary>
        /// ParseBinaryStream
        /// </summary>
        /// <param name="reader"> </param>
        /// <param name="count"> </param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // ReadEnum must use the same QueryStatus type as WriteEnum so the encoding matches
                // on both sides.
                _requestStatus = (QueryStatus)CalrivoSerializeRoot.ReadEnum<QueryStatus>(reader);
                // Complete is set only after the status value has been read.
                Parsed = ParsedStatus.Complete;
        
            }
            catch (Exception)
            {

                // Failed is recorded before the rethrow so the caller can inspect the state.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
