using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.Utilities.Types;
using System;

namespace Brimeto.Brasatec.Interfaces.Utilities.Frame
{
    public interface IFrameRectangular : IFrameVerticalLimits, IFrame, IFrameBounds
    {
        HaVaAngles LowerRightCorner { get; }

        HaVaAngles UpperLeftCorner { get; }

        void SetOppositeCorners(HaVaAngles upperleft, HaVaAngles lowerRight);
    }
}
