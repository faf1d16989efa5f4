using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{
    /// <summary>
    /// Response type for ClearServiceLogEntries
    /// </summary>
    [Brimeto.Types.Response]
    internal class ClearServiceLogEntries_Response : DeviceResponse<ClearServiceLogEntries_Response>
    {
        /// <summary>
        ///  ClearServiceLogEntries : DeviceCommon:3
        /// </summary>
        public const byte Id = 3;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        public ClearServiceLogEntries_Response()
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
            // Not internal, the same as the matching request.
            get { return false; }
        }

        /// <summary>
        /// Func_Id 
        /// </summary>
        public override byte Func_Id
        {
            // Must stay equal to Id and to ClearServiceLogEntries_Request.Func_Id, both 3.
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
            // Interface 2, shared by this whole namespace.
            get { return 2; }
        }

        /// <summary>
        /// The default Time Out.
        /// </summary>    
        public override TU16 DefaultTimeOut
        {
            // Timeout 0, matching the request side of this pair.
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
            // The response carries no fields, so ToBinaryStream writes nothing and parsing
            // consumes nothing.
            try
            {
                // Complete is set without reading, because an empty reply is a full reply.
                Parsed = ParsedStatus.Complete;
        
            }
            catch (Exception)
            {

                // Failure is recorded before the rethrow, in the same way as the other messages.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
