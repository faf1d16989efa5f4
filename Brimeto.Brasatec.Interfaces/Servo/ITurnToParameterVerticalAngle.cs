using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces;
using System;

namespace Brimeto.Brasatec.Interfaces.Servo
{
    public interface ITurnToParameterVerticalAngle : ITurnToParameter
    {
        double MaxLimitVerticalAngle { get; }

        double MaxLimitVerticalAngleF2 { get; }

        double MinLimitVerticalAngle { get; }

        double MinLimitVerticalAngleF2 { get; }

        double VerticalAngle { get; set; }
    }
}
