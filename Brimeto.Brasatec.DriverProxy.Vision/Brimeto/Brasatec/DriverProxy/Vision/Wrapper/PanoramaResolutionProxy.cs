/*
 * Lists three panorama resolution levels, from coarse to fine, used by the proxy layer.
 */
using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    public enum PanoramaResolutionProxy
    {
        PanoramaResolution_Coarse,
        PanoramaResolution_Medium,
        PanoramaResolution_Fine
    };
}
