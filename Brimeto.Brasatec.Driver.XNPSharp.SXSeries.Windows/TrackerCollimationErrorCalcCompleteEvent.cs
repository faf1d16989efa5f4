/*
 * Represents device event 12, named TrackerCollimationErrorCalcComplete. It carries an
 * ObservationStatus, an AnglePair error, a slope distance, a vertical angle and two TBool flags
 * that belong to the distance and the angle. ToBinaryStream and ParseBinaryStream move all six
 * fields through the stream in one shared order: the status, as an enum through
 * CalrivoSerializeRoot, comes first, followed by the other five values handled through their own
 * types. Parsing records its outcome in the inherited Parsed flag, and the identity overrides let
 * the base event type match the class by id, name and interface id.
 */
#region IMPORTS
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;
#endregion

namespace DeviceMessages
{
    /// <summary>
    /// Event <see cref='TrackerCollimationErrorCalcComplete'/> id 12, external event.
    /// </summary>
    [DeviceEvent()]
    internal class TrackerCollimationErrorCalcCompleteEvent : DeviceEventFromServer<TrackerCollimationErrorCalcCompleteEvent>
    {
        #region Fields

        private ObservationStatus status;

        private AnglePair error;

        private TU32 slopeDistance;

        private TD64 verticalAngle;

        /// <summary>
        /// Paired with slopeDistance, but stored and sent as a separate value, so nothing here
        /// keeps the flag and the distance consistent.
        /// </summary>
        private TBool slopeDistanceOk;

        private TBool verticalAngleOk;

        /// <summary>
        /// the event id.
        /// </summary>
        public const byte TrackerCollimationErrorCalcCompleteEventId = 12;

        #endregion

        #region C'tor

        /// <summary>
        /// standard constructor.
        /// </summary>
        public TrackerCollimationErrorCalcCompleteEvent()
        {
            // Unknown status plus fresh values for every other field, so the properties are
            // defined before any parse.
            status = ObservationStatus.Unknown;
            error = new AnglePair();
            slopeDistance = new TU32();
            verticalAngle = new TD64();
            slopeDistanceOk = new TBool();
            verticalAngleOk = new TBool();
        }


        /// <summary>
        /// inlined constructor.
        /// </summary>
        public TrackerCollimationErrorCalcCompleteEvent(ObservationStatus status, AnglePair error, TU32 slopeDistance, TD64 verticalAngle, TBool slopeDistanceOk,
            TBool verticalAngleOk)
        {
            // All six arguments are stored as given, with no check of the flags against the
            // values.
            this.status = status;
            this.error = error;
            this.slopeDistance = slopeDistance;
            this.verticalAngle = verticalAngle;
            this.slopeDistanceOk = slopeDistanceOk;
            this.verticalAngleOk = verticalAngleOk;
        }
        #endregion

#region Properties
        public ObservationStatus Status
        {
            get { return status; }
            set { status = value; }
        }

        public AnglePair Error
        {
            get { return error; }
            set { error = value; }
        }

        public TU32 SlopeDistance
        {
            get { return slopeDistance; }
            set { slopeDistance = value; }
        }

        public TD64 VerticalAngle
        {
            get { return verticalAngle; }
            set { verticalAngle = value; }
        }

        public TBool SlopeDistanceOk
        {
            get { return slopeDistanceOk; }
            set { slopeDistanceOk = value; }
        }

        public TBool VerticalAngleOk
        {
            get { return verticalAngleOk; }
            set { verticalAngleOk = value; }
        }

#endregion

        /// <summary>
        /// server event id.
        /// </summary>
        public override byte Func_Id
        {
            get { return TrackerCollimationErrorCalcCompleteEventId; }
        }

        /// <summary>
        /// Specifies if event is internal only.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        /// <summary>
        /// server event name.
        /// </summary>
        public override string Func_Name
        {
            get { return "TrackerCollimationErrorCalcComplete"; }
        }

        /// <summary>
        /// Server Event Interface Id.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { return 14; }
        }

        /// <summary>
        /// Serializes the event to binary stream.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The status is written through the enum helper, while every other field writes
                // itself. This sequence is the wire layout that ParseBinaryStream reads back.
                CalrivoSerializeRoot.WriteEnum<ObservationStatus>(status, writer);
                error.ToBinaryStream(writer);
                slopeDistance.ToBinaryStream(writer);
                verticalAngle.ToBinaryStream(writer);
                // Both flags come after both measurements, not each next to its own value. The
                // same grouping must hold in ParseBinaryStream.
                slopeDistanceOk.ToBinaryStream(writer);
                verticalAngleOk.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Rethrows with the stack trace intact. The fields written before the failure
                // remain in the writer.
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The enum helper reads the status first, and its result is cast to
                // ObservationStatus before it is stored.
                status =
                    (ObservationStatus)
                    CalrivoSerializeRoot.ReadEnum<ObservationStatus>(reader);

                // From here on, each UnPack replaces its field through the out parameter, in the
                // same order that ToBinaryStream writes them.
                Globals.UnPack(reader, out error);

                Globals.UnPack(reader, out slopeDistance);

                Globals.UnPack(reader, out verticalAngle);

                Globals.UnPack(reader, out slopeDistanceOk);

                Globals.UnPack(reader, out verticalAngleOk);

                // Reached only when all six fields have been read.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // A failure partway leaves the earlier fields already replaced, so Failed marks
                // the whole event unusable before the exception propagates.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
