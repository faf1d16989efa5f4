/*
 * Describes a square reference window for brightness as a center column, a center row and a size,
 * each normalized to the range 0 to 1. The window reports itself as the BrightnessReferenceWindow
 * capture parameter. The constructor assigns through the validating setters, so the same range
 * rule applies to initial values and to later changes.
 */
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    public class CaptureParameterBrightnessReferenceWindow : ICaptureParameterBrightnessReferenceWindow
    {
        public CaptureParameterBrightnessReferenceWindow(double normCol, double normRow, double normSize)
        {
            // These are property assignments, not field writes, so an argument outside 0 to 1
            // makes the constructor throw ArgumentOutOfRangeException. For example, (0.5, 0.5,
            // 0.25) is accepted, but a size of 1.2 throws.
            NormalizedCenterColumn = normCol;
            NormalizedCenterRow = normRow;
            NormalizedWindowSize = normSize;
        }

        #region ICaptureParameter

        public CaptureParameterType Type
        {
            get { return CaptureParameterType.BrightnessReferenceWindow; }
        }

        #endregion

        #region ICaptureParameterBrightnessReferenceWindow

        public double NormalizedCenterColumn
        {
            get { return _normalizedCenterColumn; }
            set
            {
                // Both ends are inclusive, so 0.0 and 1.0 are valid and mark the image edges in
                // normalized form. On failure the previous value is kept.
                if ((value < 0.0) || (value > 1.0))
                    throw new System.ArgumentOutOfRangeException("value", "Value must be between 0 and 1.");
                _normalizedCenterColumn = value;
            }
        }

        public double NormalizedCenterRow
        {
            get { return _normalizedCenterRow;  }
            set
            {
                if ((value < 0.0) || (value > 1.0))
                    throw new System.ArgumentOutOfRangeException("value", "Value must be between 0 and 1.");
                _normalizedCenterRow = value;
            }
        }

        public double NormalizedWindowSize
        {
            get { return _normalizedWindowSize; }
            set
            {
                // The size uses the same 0 to 1 range as the center but is checked on its own. A
                // center of 0.9 with a size of 0.5 is accepted even if that window reaches past
                // the edge.
                if ((value < 0.0) || (value > 1.0))
                    throw new System.ArgumentOutOfRangeException("value", "Value must be between 0 and 1.");
                _normalizedWindowSize = value;
            }
        }

        #endregion

        #region private members

        private double _normalizedCenterColumn;
        private double _normalizedCenterRow;
        private double _normalizedWindowSize;

        #endregion
    }
}
