/*
 * Settings for an RTX-over-satellite correction source, carrying only its fixed source type.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public class CorrectionDataSourceRtxViaSatelliteSettings : ICorrectionDataSourceRtxViaSatelliteSettings
    {
        public CorrectionDataSourceType Type
        {
            get { return CorrectionDataSourceType.RtxViaSatellite; }
        }
    }
}
