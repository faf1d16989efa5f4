using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{
    /// <summary>
    /// Request type for ClearServiceLogEntries
    /// </summary>
    [Brimeto.Types.Request]
    internal class ClearServiceLogEntries_Request : DeviceRequest<ClearServiceLogEntries_Request>
    {
        /// <summary>
        ///  ClearServiceLogEntries : DeviceCommon:3
        /// </summary>
        public const byte Id = 3;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        public ClearServiceLogEntries_Request()
        {
        }


        #endregion


        #region Response & Play Class Members
        /// <summary>
        /// Indicates whether this message is internal
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            // This message is not marked internal, unlike QueryRequestStatus in the same
            // partition.
            get { return false; }
        }

        /// <summary>
        /// Func_Id 
        /// </summary>
        public override byte Func_Id
        {
            // Same function id 3 as ClearServiceLogEntries_Response, which is how request and
            // response are paired.
            get { return 3; }
        }

        /// <summary>
        /// Func_Name
        /// </summary>
        public override string Func_Name
        {
            get { return "ClearServiceLogEntries"; }
        }

        /// <summary>
        /// Partition in which this message is available
        /// </summary>
        public override byte Func_InterfaceId
        {
            // Interface 2 matches every other message in this namespace.
            get { return 2; }
        }

        /// <summary>
        /// The default Time Out.
        /// </summary>    
        public override TU16 DefaultTimeOut
        {
            // The default timeout is 0 here, while the log read and log write messages use 2.
            get { return (TU16)(ushort)0; }
        }


        /// <summary>
        /// ToBinaryStream
        /// </summary>
        /// <param name="writer"> </param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// ParseBinaryStream
        /// </summary>
        /// <param name="reader"> </param>
        /// <param name="count"> </param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // The request has no payload, so parsing reads no bytes and only records the status.
            try
            {
                // Complete is set even though nothing is read, since an empty body is the whole
                // message.
                Parsed = ParsedStatus.Complete;
        
            }
            catch (Exception)
            {

                // This branch keeps the same failure contract as messages that do read fields.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
