using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces;
using System;

namespace Brimeto.Brasatec.Interfaces.Servo
{
    public interface ITurnToParameterHorizontalAngle : ITurnToParameter
    {
        double HorizontalAngle { get; set; }
    }
}
