using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{
    /// <summary>
    /// Response type for SendServiceLogEntries
    /// </summary>
    [Brimeto.Types.Response]
    internal class SendServiceLogEntries_Response : DeviceResponse<SendServiceLogEntries_Response>
    {
        /// <summary>
        /// Count of service log events reported by the device. It is the only field in this
        /// response's payload.
        /// </summary>
        private TU32 _numEvents;

        /// <summary>
        ///  SendServiceLogEntries : DeviceCommon:2
        /// </summary>
        public const byte Id = 2;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        public SendServiceLogEntries_Response()
        {
            // Start from a default TU32 so that ToBinaryStream has a value to write before any
            // parse or assignment.
            _numEvents = new TU32();
        }

        /// <summary>
        /// Constructor to initialize all members
        /// </summary>
        /// <param name="numberOfLogEvents"> </param>
        public SendServiceLogEntries_Response(TU32 numberOfLogEvents)
        {
            // The passed instance is stored as given, so the caller and this response share the
            // same object.
            _numEvents = numberOfLogEvents;
        }

        #endregion


        #region Response & Play Class Members
        /// <summary>
        /// Number Of Log Events
        /// </summary>
        public TU32 NumberOfLogEvents
        {
            get { return _numEvents; }
            set { _numEvents = value; }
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
            // Must match Id above, so a response pairs with its SendServiceLogEntries request
            // through function 2.
            get { return 2; }
        }

        /// <summary>
        /// Func_Name
        /// </summary>
        public override string Func_Name
        {
            get { return "SendServiceLogEntries"; }
        }

        /// <summary>
        /// Partition in which this message is available
        /// </summary>
        public override byte Func_InterfaceId
        {
            // Interface 2 is the partition shared by every message and variable in this namespace.
            get { return 2; }
        }

        /// <summary>
        /// The default Time Out.
        /// </summary>    
        public override TU16 DefaultTimeOut
        {
            // The value is cast through ushort because TU16 is built from an unsigned 16-bit
            // number.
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
                // The payload is only the TU32 count; the parse side must read exactly this one
                // field.
                _numEvents.ToBinaryStream(writer);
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
                // UnPack replaces _numEvents with a fresh instance read from the stream, so an
                // earlier reference is no longer this field.
                Globals.UnPack<TU32>(reader, out _numEvents);
                // Complete is set only after the read has returned without throwing.
                Parsed = ParsedStatus.Complete;
        
            }
            catch (Exception)
            {

                // The status is marked Failed before the exception is rethrown, so callers can
                // still check Parsed after a bad stream.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
