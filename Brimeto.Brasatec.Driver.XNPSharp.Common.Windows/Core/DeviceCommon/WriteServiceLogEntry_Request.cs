using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{
    /// <summary>
    /// Request type for WriteServiceLogEntry
    /// </summary>
    [Brimeto.Types.Request]
    internal class WriteServiceLogEntry_Request : DeviceRequest<WriteServiceLogEntry_Request>
    {
        /// <summary>
        /// Text of the log entry to write. It is the only field in this request's payload.
        /// </summary>
        private TStringA _entryDescription;

        /// <summary>
        ///  WriteServiceLogEntry : DeviceCommon:4
        /// </summary>
        public const byte Id = 4;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        public WriteServiceLogEntry_Request()
        {
            // The default is an empty TStringA, so serialising a request built this way still has
            // an object to write.
            _entryDescription = new TStringA();
        }

        /// <summary>
        /// Constructor to initialize all members
        /// </summary>
        /// <param name="entry"> </param>
        public WriteServiceLogEntry_Request(TStringA entry)
        {
            // The given instance is stored without a copy; later changes through the caller's
            // reference show up here.
            _entryDescription = entry;
        }

        #endregion


        #region Response & Play Class Members
        /// <summary>
        /// Service Log Entry Description
        /// </summary>
        public TStringA Entry
        {
            get { return _entryDescription; }
            set { _entryDescription = value; }
        }

        /// <summary>
        /// Indicates whether this message is internal
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        /// <summary>
        /// Func_Id 
        /// </summary>
        public override byte Func_Id
        {
            // Must match Id and WriteServiceLogEntry_Response.Func_Id (4).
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
            // Interface 2 is shared by this namespace.
            get { return 2; }
        }

        /// <summary>
        /// The default Time Out.
        /// </summary>    
        public override TU16 DefaultTimeOut
        {
            // Timeout 2, the same as SendServiceLogEntries.
            get { return (TU16)(ushort)2; }
        }


        /// <summary>
        /// ToBinaryStream
        /// </summary>
        /// <param name="writer"> </param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The only payload is the entry string, encoded however TStringA encodes itself.
                // ParseBinaryStream must read it back with the same type.
                _entryDescription.ToBinaryStream(writer);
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
                // UnPack assigns a newly read TStringA, replacing whatever Entry held before.
                Globals.UnPack<TStringA>(reader, out _entryDescription);
                // Complete is set only when the string was read in full without throwing.
                Parsed = ParsedStatus.Complete;
        
            }
            catch (Exception)
            {

                // Failed is set first so the message state shows the error even though the
                // exception propagates.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
