/*
 * Represents a trace event, derived from DeviceEventFromServer, that carries a trace header and an
 * encoded data blob. Fixed members describe it to the event machinery: function id 1, interface id
 * 255, the name "Trace", and not internal. ToBinaryStream writes the header and then the blob, and
 * ParseBinaryStream reads them back in that order, setting Parsed to Complete or Failed.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{

    /// <summary>
    /// Declaration for the Trace event.
    /// </summary>
    [DeviceEvent]
    internal class Trace_Event : DeviceEventFromServer<Trace_Event>
    {
        private Brimeto.Core.CommonTypes.TraceHeader traceHeader;
        private TBlob traceData;

        /// <summary>
        /// Returned by Func_Id as this event's function id.
        /// </summary>
        public const byte Id = 1;

        #region Constructors and Destructor

        /// <summary>
        /// Default constructor.
        /// </summary>
        public Trace_Event()
        {
            // A default event holds a new header and an empty blob, so ToBinaryStream has both
            // parts to write.
            this.traceHeader = new Brimeto.Core.CommonTypes.TraceHeader();
            this.traceData = new TBlob();
        }
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="traceHeader">Header information.</param>
        /// <param name="traceData">Encoded trace data.</param>
        ///
        public Trace_Event(Brimeto.Core.CommonTypes.TraceHeader traceHeader, TBlob traceData)
        {
            // Stores both references as given, without null checks.
            this.traceHeader = traceHeader;
            this.traceData = traceData;
        }
        #endregion
        #region Public Properties
        /// <summary>
        /// Header information.
        /// </summary>
        public Brimeto.Core.CommonTypes.TraceHeader TraceHeader
        {
            get { return this.traceHeader; }
            set { this.traceHeader = value; }
        }
        /// <summary>
        /// Encoded trace data.
        /// </summary>
        public TBlob TraceData
        {
            get { return this.traceData; }
            set { this.traceData = value; }
        }
        /// <summary>
        /// The ID of the event.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return Trace_Event.Id;
            }
        }
        /// <summary>
        /// The DefaultValue attribute matches the getter, which returns false for every instance.
        /// </summary>
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        /// <summary>
        /// The name of the event.
        /// </summary>
        public override string Func_Name
        {
            get
            {
                // Fixed name, the same for every instance.
                return "Trace";
            }
        }
        /// <summary>
        /// Interface id is fixed at 255 whatever the instance data.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 255;
            }
        }

        #endregion


        #region Memento Storage Members

        /// <summary>
        /// Writes through the properties, header first and blob second, and ParseBinaryStream
        /// depends on that order; the catch rethrows unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                TraceHeader.ToBinaryStream(writer);
                TraceData.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // UnPack writes straight into the backing fields through out, replacing whatever
                // the constructor or the setters put there.
                Globals.UnPack<Brimeto.Core.CommonTypes.TraceHeader>(reader, out this.traceHeader);
                Globals.UnPack<TBlob>(reader, out this.traceData);
                // Reached only when both the header and the blob have been read.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // A failure in either read marks the event Failed, and the header may already be
                // replaced, before the exception propagates.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }
}
