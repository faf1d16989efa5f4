/*
 * Keeps the highest frame rate for capture and allows it to change only to one of the rates given
 * at construction. It reports itself as the MaximumFramerate capture parameter. The setter checks
 * new values through IsSupported, which searches that supported list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Video;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    public class CaptureParameterFrameRateMaximum : ICaptureParameterFrameRateMaximum
    {
        #region ICaptureParameterFrameRateMaximum

        public CaptureParameterFrameRateMaximum(IEnumerable<FrameRate> supportedFrameRates, FrameRate defaultFrameRate)
        {
            // The default rate is stored directly without an IsSupported check, so it does not
            // have to appear in the supported list.
            _supportedFrameRates = supportedFrameRates;
            _frameRateMaximum = defaultFrameRate;
        }

        public IEnumerable<FrameRate> ListSupportedFrameRates()
        {
            return _supportedFrameRates;
        }

        public bool IsSupported(FrameRate frameRate)
        {
            // LINQ Contains compares FrameRate values with their default equality, and it
            // enumerates the stored sequence again on each call.
            return ListSupportedFrameRates().Contains(frameRate);
        }

        public FrameRate FrameRateMaximum
        {
            get { return _frameRateMaximum; }
            set
            {
                // An unsupported value throws NotSupportedException, not
                // ArgumentOutOfRangeException, and the current maximum stays the same.
                if (IsSupported(value) == false)
                    throw new NotSupportedException("Unsupported framerate.");
                _frameRateMaximum = value;
            }
        }

        #endregion

        #region ICaptureParameter

        public CaptureParameterType Type
        {
            get { return CaptureParameterType.MaximumFramerate; }
        }

        #endregion

        #region private members

        IEnumerable<FrameRate> _supportedFrameRates;
        FrameRate _frameRateMaximum;
        
        #endregion
    }
}
