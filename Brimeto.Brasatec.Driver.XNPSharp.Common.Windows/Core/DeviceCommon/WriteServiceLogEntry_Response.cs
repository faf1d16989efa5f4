using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{
    /// <summary>
    /// Response type for WriteServiceLogEntry
    /// </summary>
    [Brimeto.Types.Response]
    internal class WriteServiceLogEntry_Response : DeviceResponse<WriteServiceLogEntry_Response>
    {
        /// <summary>
        ///  WriteServiceLogEntry : DeviceCommon:4
        /// </summary>
        public const byte Id = 4;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        public WriteServiceLogEntry_Response()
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
            // Not internal, matching the request.
            get { return false; }
        }

        /// <summary>
        /// Func_Id 
        /// </summary>
        public override byte Func_Id
        {
            // Must stay equal to Id and to the request's Func_Id 4.
            get { return 4; }
        }

        /// <summary>
        /// Func_Name
        /// </summary>
        public override string Func_Name
        {
            get { return "WriteServiceLogEntry"; }
        }

        /// <summary>
        /// Partition in which this message is available
        /// </summary>
        public override byte Func_InterfaceId
        {
            // Interface 2, the same as the rest of this namespace.
            get { return 2; }
        }

        /// <summary>
        /// The default Time Out.
        /// </summary>    
        public override TU16 DefaultTimeOut
        {
            // Timeout 2, matching WriteServiceLogEntry_Request.
            get { return (TU16)(ushort)2; }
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
            // The acknowledgement has no body, so nothing is read before the status is set.
            try
            {
                // Complete is recorded because the empty payload is complete.
                Parsed = ParsedStatus.Complete;
        
            }
            catch (Exception)
            {

                // This keeps the same Failed-then-rethrow contract as messages with fields.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
