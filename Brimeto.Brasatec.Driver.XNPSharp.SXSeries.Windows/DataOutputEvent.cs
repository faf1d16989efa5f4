/*
 * Defines the event the device sends with one measurement sample: a status enum, then X and Y,
 * deviation, temperature, measurement time and a count, under function id 1 on interface 4.
 * ToBinaryStream writes the seven fields in a fixed order, and ParseBinaryStream reads them back
 * in the same order. The two methods must be changed together, or the wire layout will stop
 * matching. Parsing sets the base Parsed state to Complete on success, or to Failed on any
 * exception, which is then rethrown to the caller.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [DeviceEventAttribute()]
    internal class DataOutputEvent : DeviceEventFromServer<DataOutputEvent>
    {
        private Mode3 _status;
        private TS32 _x;
        private TS32 _y;
        private TU8 _deviation;
        private TS8 _temperature;
        private TSyncTime _measureTime;
        private TU32 _count;

        /// <summary>
        /// Same value as StartDataOutputId in the start request and response, which also use
        /// interface 4.
        /// </summary>
        public const byte DataOutputId = 1;
        public DataOutputEvent()
        {
            // Status starts at Mode0 and every other field gets its own fresh value object, so a
            // default-built event can be serialized without touching an unset field.
            _status = Mode3.Mode0;
            _x = new TS32();
            _y = new TS32();
            _deviation = new TU8();
            _temperature = new TS8();
            _measureTime = new TSyncTime();
            _count = new TU32();
        }

        /// <summary>
        /// Parameters come in the same order as the wire layout used by ToBinaryStream and
        /// ParseBinaryStream.
        /// </summary>
        public DataOutputEvent(Mode3 status, TS32 x, TS32 y, TU8 deviation, TS8 temperature, TSyncTime measureTime, TU32 count)
        {
            _status = status;
            _x = x;
            _y = y;
            _deviation = deviation;
            _temperature = temperature;
            _measureTime = measureTime;
            _count = count;
        }

        public Mode3 Status
        {
            get { return _status; }
            set { _status = value; }
        }

        public TS32 X
        {
            get { return _x; }
            set { _x = value; }
        }

        public TS32 Y
        {
            get { return _y; }
            set { _y = value; }
        }

        public TU8 Deviation
        {
            get { return _deviation; }
            set { _deviation = value; }
        }

        public TS8 Temperature
        {
            get { return _temperature; }
            set { _temperature = value; }
        }

        public TSyncTime MeasureTime
        {
            get { return _measureTime; }
            set { _measureTime = value; }
        }

        public TU32 Count
        {
            get { return _count; }
            set { _count = value; }
        }

        public override byte Func_Id
        {
            get { return DataOutputId; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name
        {
            get { return "DataOutput"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 4; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {

            try
            {
                // Status goes first through the shared enum helper, and ReadEnum in
                // ParseBinaryStream must read it back at the same position.
                CalrivoSerializeRoot.WriteEnum<Mode3>(_status, writer);
                _x.ToBinaryStream(writer);
                _y.ToBinaryStream(writer);
                _deviation.ToBinaryStream(writer);
                _temperature.ToBinaryStream(writer);
                _measureTime.ToBinaryStream(writer);
                _count.ToBinaryStream(writer);
            }
            catch (Exception e)
            {
                // The failure is logged to debug output and then rethrown, so the caller still
                // sees it; the writer may already hold the fields written before the failure.
                Debug.WriteLine(string.Concat("Exception Error: "),e.ToString());
                throw;
            }
        }

        /**
          Parsing input binary stream.
          Parameters:

          count - incoming binary stream size
          */
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {

            try
            {
                _status = (Mode3)CalrivoSerializeRoot.ReadEnum<Mode3>(reader);
                // Each UnPack fills its field through out, in exactly the order ToBinaryStream
                // wrote them: x, y, deviation, temperature, measureTime, count.
                Globals.UnPack(reader, out _x);
                Globals.UnPack(reader, out _y);
                Globals.UnPack(reader, out _deviation);
                Globals.UnPack(reader, out _temperature);
                Globals.UnPack(reader, out _measureTime);
                Globals.UnPack(reader, out _count);
                //in the end of parse, the tsp_status must set to ParsedStatus.PARSED or ParsedStatus.BAD_PARSED
                base.Parsed = ParsedStatus.Complete;

            }
            catch (Exception e)
            {
                Debug.WriteLine(string.Concat("Exception Error: "), e.ToString());
                // Fields unpacked before the failure already hold their new values, so Failed is
                // what tells the caller that the object is incomplete before the exception
                // propagates.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
