using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.Interfaces.Vision.Image
{
    public interface IExposureManual : Brimeto.Brasatec.Interfaces.Vision.Property.IExposure
    {
        ExposureType ExposureType { get; }

        double MaxExposureMilliseconds { get; }

        double Milliseconds { get; set; }

        double MinExposureMilliseconds { get; }
    }
}
