using System;

namespace Brimeto.Brasatec.Interfaces.Gnss.ElectronicBubble
{
    /// <summary>Tilt of the pole as the electronic bubble reads it.</summary>
    public class TiltValues
    {
        public double X { get; set; }

        public double Y { get; set; }
    }

    public class TiltValuesChangedEventArgs : EventArgs
    {
        public TiltValuesChangedEventArgs(TiltValues tiltValues)
        {
            TiltValues = tiltValues;
        }

        public TiltValues TiltValues { get; private set; }
    }

    public class ElectronicBubbleStateChangedEventArgs : EventArgs
    {
        public ElectronicBubbleStateChangedEventArgs(MotionSensorState state)
        {
            ElectronicBubbleState = state;
        }

        public MotionSensorState ElectronicBubbleState { get; private set; }
    }
}
