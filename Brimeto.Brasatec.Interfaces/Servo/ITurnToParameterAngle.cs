using System;

namespace Brimeto.Brasatec.Interfaces.Servo
{
    public interface ITurnToParameterAngle : ITurnToParameter
    {
        SphericalAngles Angles { get; set; }

        double MaxLimitVerticalAngle { get; }

        double MaxLimitVerticalAngleF2 { get; }

        double MinLimitVerticalAngle { get; }

        double MinLimitVerticalAngleF2 { get; }
    }
}
