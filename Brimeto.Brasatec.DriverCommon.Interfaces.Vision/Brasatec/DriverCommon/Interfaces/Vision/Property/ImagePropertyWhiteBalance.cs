/*
 * An imaging property that carries one white balance setting. The setting is fixed by the
 * constructor, and the property type is always reported as WhiteBalance, whatever setting is
 * stored.
 */
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class ImagePropertyWhiteBalance : IImagePropertyWhiteBalance
    {
        private WhiteBalanceType m_whiteBalanceType;

        public ImagePropertyWhiteBalance(WhiteBalanceType whiteBalanceType)
        {
            WhiteBalanceType = whiteBalanceType;
        }

        public ImagingPropertyType ImagingPropertyType
        {
            get
            {
                // This is a constant, so every instance reports WhiteBalance regardless of which
                // WhiteBalanceType it holds.
                return ImagingPropertyType.WhiteBalance;
            }
        }

        public WhiteBalanceType WhiteBalanceType
        {
            get
            {
                return m_whiteBalanceType;
            }
            // The setter is private, and only the constructor assigns it, so the setting stays as
            // constructed.
            private set
            {
                m_whiteBalanceType = value;
            }
        }
    }
}
