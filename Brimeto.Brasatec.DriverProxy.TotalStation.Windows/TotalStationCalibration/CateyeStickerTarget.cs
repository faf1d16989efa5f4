/*
 * Represents a cateye sticker target as a PrismWithSizeTarget, adding no members of its own beyond
 * the base class and ICateyeStickerTarget.
 */
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    class CateyeStickerTarget : PrismWithSizeTarget, ICateyeStickerTarget
    {
        protected internal CateyeStickerTarget(ITargetProxy proxyObject, TargetType targetType) :
            base(proxyObject, targetType) { }
    }
}
