/*
 * Exposes the instrument's telescope face through the generic face interface. It reads the current
 * face, runs a face change inside a command bracket, and lists the two faces offered.
 */
namespace DeviceMessages
{
 
    #region Using Directives

    using System;
    using System.Collections.Generic;
    using Brimeto.Brasatec;
    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
    using Brimeto.Brasatec.Interfaces.TotalStation;

    #endregion

    internal class FaceAdapter : BrasatecFaceBase
    {
        private readonly InstrumentSensor sensor;

        public FaceAdapter(InstrumentSensor sensor)
        {
            this.sensor = sensor;
        }

        public override InstrumentFace GetFace()
        {
            this.sensor.CheckConnected();
            try
            {
                // A quarter-turn reading maps to Plane1 and anything else maps to Plane2. A
                // failing query is wrapped in a SensorException and handed to the sensor's
                // log-and-throw routine.
                return this.sensor.Instrument.IsQuarterTurn() ? InstrumentFace.Plane1 : InstrumentFace.Plane2;
            }
            catch (Exception ex)
            {
                this.sensor.LogAndThrowException(Logger.GetMethodName("GetFace"), new SensorException("Failed to get face.", ex), "", "");
            }
            return InstrumentFace.Plane1;
        }

        /// <summary>
        /// Inside a command bracket, WaitForCompletion sends the change-face request and waits for
        /// its completion event.
        /// </summary>
        public override void ChangeFace()
        {
            this.sensor.CommandBegin("ChangeFace");
            try
            {
                this.sensor.Instrument.WaitForCompletion();
            }
            finally
            {
                // CommandEnd runs in finally, so the bracket opened by CommandBegin is closed even
                // when the wait throws.
                this.sensor.CommandEnd();
            }
        }

        /// <summary>
        /// Lists the same fixed pair whatever the instrument's state.
        /// </summary>
        public override IEnumerable<InstrumentFace> ListSupportedInstrumentFaces()
        {
            yield return InstrumentFace.Plane1;
            yield return InstrumentFace.Plane2;
        }
    }
}
