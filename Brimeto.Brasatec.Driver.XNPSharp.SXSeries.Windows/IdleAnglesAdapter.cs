/*
 * Holds the on/off state for idle-angle streaming and passes angle readings to subscribers only
 * while that state is Running. Start and stop just move CurrentStreamingState through its
 * transitional value to the final one, inside a command bracket. Readings reach listeners through
 * NotifyIdleAngles, which checks that state. GetIdleAnglesSynchronized instead polls the latest
 * angle data directly.
 */
namespace DeviceMessages
{

    #region Using Directives

    using System;
    using Brimeto.Brasatec;
    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
    using Brimeto.Brasatec.Interfaces;
    using Brimeto.Brasatec.Interfaces.TotalStation;

    #endregion

    internal class IdleAnglesAdapter : SynchronizedBrasatecIdleAnglesBase
    {
        private readonly InstrumentSensor sensor;

        public IdleAnglesAdapter(InstrumentSensor sensor)
        {
            this.sensor = sensor;
        }

        protected override void StartStreamingIdleAnglesSynchronized()
        {
            this.sensor.CommandBegin("StartStreamingIdleAngles");
            try
            {
                // Only a Stopped stream is started; a call while Starting, Running or Stopping
                // leaves the state unchanged.
                if (this.CurrentStreamingState == StreamingState.Stopped)
                {
                    this.CurrentStreamingState = StreamingState.Starting;
                    this.CurrentStreamingState = StreamingState.Running;
                }
            }
            catch (Exception ex)
            {
                // On failure the state returns to Stopped, so a later start attempt passes the
                // check above again.
                this.CurrentStreamingState = StreamingState.Stopped;
                this.sensor.LogAndThrowException(Logger.GetMethodName("StartStreamingIdleAnglesSynchronized"), new SensorException("Failed to start idle angles.", ex), "", "");
            }
            finally
            {
                this.sensor.CommandEnd();
            }
        }

        protected override void StopStreamingIdleAnglesSynchronized()
        {
            this.sensor.CommandBegin("StopStreamingIdleAngles");
            try
            {
                // Only a Running stream is stopped; calls in any other state change nothing.
                if (this.CurrentStreamingState == StreamingState.Running)
                {
                    this.CurrentStreamingState = StreamingState.Stopping;
                    this.CurrentStreamingState = StreamingState.Stopped;
                }
            }
            catch (Exception ex)
            {
                // A failed stop restores Running, the state the method began in.
                this.CurrentStreamingState = StreamingState.Running;
                this.sensor.LogAndThrowException(Logger.GetMethodName("StopStreamingIdleAnglesSynchronized"), new SensorException("Failed to stop idle angles.", ex), "", "");
            }
            finally
            {
                this.sensor.CommandEnd();
            }
        }

        protected override SphericalAngles GetIdleAnglesSynchronized()
        {
            this.sensor.CommandBegin("GetIdleAngles");
            try
            {
                AngularPosition angles = this.sensor.Instrument.GetLatestAngleData();
                // Horizontal comes first and vertical second in the SphericalAngles constructor.
                SphericalAngles ret = new SphericalAngles((double)angles.HorizontalAngle, (double)angles.VerticalAngle);
                return ret;
            }
            catch (Exception ex)
            {
                this.sensor.LogAndThrowException(Logger.GetMethodName("GetIdleAnglesSynchronized"), new SensorException("Failed to get idle angles.", ex), "", "");
            }
            finally
            {
                this.sensor.CommandEnd();
            }
            // This is a fallback after the error path; the successful path returns from inside
            // try.
            return default(SphericalAngles);
        }

        internal void NotifyIdleAngles(double horizontalAngle, double verticalAngle)
        {
            // Readings that arrive while streaming is not Running are dropped, not queued.
            if (this.CurrentStreamingState == StreamingState.Running)
            {
                this.OnIdleAnglesChanged(this, new IdleAnglesEventArgs(new SphericalAngles(horizontalAngle, verticalAngle)));
            }
        }
    }
}
