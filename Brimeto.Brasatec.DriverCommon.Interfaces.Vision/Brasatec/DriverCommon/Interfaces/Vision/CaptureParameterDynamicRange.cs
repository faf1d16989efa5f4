/*
 * Wraps a single DynamicRange value and reports it as the DynamicRange capture parameter. There is
 * no validation.
 */
using System;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    public class CaptureParameterDynamicRange : ICaptureParameterDynamicRange
    {
        public CaptureParameterDynamicRange(DynamicRange range)
        {
            DynamicRange = range;
        }

        #region ICaptureParameter

        public CaptureParameterType Type
        {
            get { return CaptureParameterType.DynamicRange; }
        }

        #endregion

        #region ICaptureParameterDynamicRange

        public DynamicRange DynamicRange
        {
            get { return _dynamicRange;  }
            // Any DynamicRange value is stored as given, including one that is not a named member
            // of the enum.
            set { _dynamicRange = value;  }
        }

        #endregion

        private DynamicRange _dynamicRange;
    }
}
