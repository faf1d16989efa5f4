using System;

namespace Brimeto.Brasatec.Interfaces.Gnss.InertialNavigation
{
    /// <summary>One reading of the inertial measurement unit.</summary>
    public class ImuData
    {
        public ImuData(double yaw, double pitch, double roll, double tiltX, double tiltY, double tilt, double tiltDistance)
        {
            Yaw = yaw;
            Pitch = pitch;
            Roll = roll;
            TiltX = tiltX;
            TiltY = tiltY;
            Tilt = tilt;
            TiltDistance = tiltDistance;
        }

        public double Yaw { get; private set; }
        public double Pitch { get; private set; }
        public double Roll { get; private set; }
        public double TiltX { get; private set; }
        public double TiltY { get; private set; }
        public double Tilt { get; private set; }
        public double TiltDistance { get; private set; }
    }

    public class ImuDataChangedEventArgs : EventArgs
    {
        public ImuDataChangedEventArgs(ImuData imuData)
        {
            ImuData = imuData;
        }

        public ImuData ImuData { get; private set; }
    }

    public class ImuStateChangedEventArgs : EventArgs
    {
        public ImuStateChangedEventArgs(MotionSensorState imuState)
        {
            ImuState = imuState;
        }

        public MotionSensorState ImuState { get; private set; }
    }

    /// <summary>Modes of inertial navigation. Enabled is the program's name for the survey pole mode.</summary>
    public enum InertialNavigationMode
    {
        Off,
        SurveyPole,
        Enabled = SurveyPole,
        OffRoadVehicle,
    }
}
