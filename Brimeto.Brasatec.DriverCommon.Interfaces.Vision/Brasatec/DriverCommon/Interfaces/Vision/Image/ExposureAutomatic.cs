using System;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.Interfaces.Vision.Image;
#if INTEROP_COM_VISIBLE
using System.Runtime.InteropServices;
#endif

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image
{
    /// <summary>
    /// Represents automatic camera exposure settings in a format accepted by the driver core.
    /// </summary>
#if INTEROP_COM_VISIBLE
    [ComVisible(true)]
#endif
    [Serializable]
    public class ExposureAutomatic : IExposureAutomatic
    {
        /// Returns <see cref="Image.ExposureType.Automatic"/>.
        public ExposureType ExposureType { get { return ExposureType.Automatic; } }
    }
}
