using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.Interfaces.Vision.Image
{
    public interface IExposureAutomatic : Brimeto.Brasatec.Interfaces.Vision.Property.IExposure
    {
        ExposureType ExposureType { get; }
    }
}
