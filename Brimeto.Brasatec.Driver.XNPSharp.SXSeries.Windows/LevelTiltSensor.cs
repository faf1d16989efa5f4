/*
 * Exposes the instrument's tilt readings and streaming control through the tilt base class,
 * wrapping every device call in CommandBegin and CommandEnd on the shared sensor, with CommandEnd
 * in a finally block. A one-shot read waits for readiness and resets the device afterwards unless
 * streaming is Started. Start and stop pass the streaming state through Starting or Stopping and
 * roll it back when the device call fails. SyncStreamingState and ApplyTilt are internal entry
 * points that keep the streaming state in line with the device and raise tilt events.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon.Interfaces.Tilt;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Tilt;

namespace DeviceMessages
{
    internal class LevelTiltSensor : BrasatecTiltBase
    {
        private readonly InstrumentSensor sensor;
        /// <summary>
        /// The last applied tilt; it starts as Continuous with zero angles, so a first ApplyTilt
        /// with any other state counts as a state change.
        /// </summary>
        private LevelTilt currentTilt;

        public LevelTiltSensor(InstrumentSensor sensor)
        {
            this.sensor = sensor;
            this.currentTilt = new LevelTilt(TiltState.Continuous, 0, 0);
        }

        public override IEnumerable<TiltState> ListSupportedTiltStates()
        {
            yield return TiltState.Leveled;
            yield return TiltState.NotLeveled;
            yield return TiltState.Continuous;
            yield return TiltState.OutOfRange;
        }

        public override LevelTilt GetTilt()
        {
            this.sensor.CommandBegin("GetTilt");
            try
            {
                // While streaming is Started the device is treated as already running, so the read
                // skips the wait and the reset that would stop it.
                bool streaming = base.StreamingState == StreamingState.Started;
                if (!streaming)
                    this.sensor.Instrument.WaitForReady();
                TiltMeasurement tilt = this.sensor.Instrument.ReadTiltData();
                if (!streaming)
                    this.sensor.Instrument.ResetDevice();
                // The raw measurement is turned into a LevelTilt by
                // SxSeriesInstrument.ConvertTiltData; CommandEnd still runs if the read throws.
                return SxSeriesInstrument.ConvertTiltData(tilt);
            }
            finally
            {
                this.sensor.CommandEnd();
            }
        }

        public override void StartStreamingTiltValues()
        {
            this.sensor.CommandBegin("StartStreamingTiltValues");
            try
            {
                // Only a Stopped sensor starts; a call while Starting or Started does nothing.
                if (base.StreamingState == StreamingState.Stopped)
                {
                    base.StreamingState = StreamingState.Starting;
                    this.sensor.Instrument.WaitForReady();
                    base.StreamingState = StreamingState.Started;
                }
            }
            catch (System.Exception ex)
            {
                // Rolling back to Stopped lets a later call retry, before the failure goes to
                // LogAndThrowException wrapped in a BrasatecException.
                base.StreamingState = StreamingState.Stopped;
                this.sensor.LogAndThrowException(Brimeto.Brasatec.DriverCommon.Logger.GetMethodName("StartStreamingTiltValues"), (System.Exception)new Brimeto.Brasatec.BrasatecException("Start streaming tilt values failed.", 0, ex), "", "");
            }
            finally
            {
                this.sensor.CommandEnd();
            }
        }

        public override void StopStreamingTiltValues()
        {
            this.sensor.CommandBegin("StopStreamingTiltValues");
            try
            {
                // Unlike start, stop has no state check, so it resets the device from any state.
                base.StreamingState = StreamingState.Stopping;
                this.sensor.Instrument.ResetDevice();
                base.StreamingState = StreamingState.Stopped;
            }
            catch (System.Exception ex)
            {
                // On failure the state becomes Started, even if it was not Started before the
                // call.
                base.StreamingState = StreamingState.Started;
                this.sensor.LogAndThrowException(Brimeto.Brasatec.DriverCommon.Logger.GetMethodName("StopStreamingTiltValues"), (System.Exception)new Brimeto.Brasatec.BrasatecException("Stop streaming tilt values failed.", 0, ex), "", "");
            }
            finally
            {
                this.sensor.CommandEnd();
            }
        }

        /// <summary>
        /// A true flag moves only Stopped to Started, and a false flag moves only Started to
        /// Stopped, so Starting and Stopping are never overwritten.
        /// </summary>
        internal void SyncStreamingState(bool tiltRunning)
        {
            if (tiltRunning)
            {
                if (base.StreamingState == StreamingState.Stopped)
                    base.StreamingState = StreamingState.Started;
            }
            else
            {
                if (base.StreamingState != StreamingState.Started)
                    return;
                base.StreamingState = StreamingState.Stopped;
            }
        }

        /// <summary>
        /// TiltChanged is raised only while streaming is Started, but TiltStateChanged is raised
        /// whenever the state differs from the last one: Continuous then Leveled raises it, a
        /// second Leveled does not.
        /// </summary>
        internal void ApplyTilt(TiltState state, double trunnion, double sighting)
        {
            bool stateChanged = currentTilt != null && currentTilt.State != state;
            currentTilt = new LevelTilt(state, trunnion, sighting);
            if (base.StreamingState == StreamingState.Started)
                OnTiltChanged(new TiltChangedEventArgs(currentTilt));
            if (stateChanged)
                OnTiltStateChanged(new TiltStateChangedEventArgs(state));
        }
    }
}
