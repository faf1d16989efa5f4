/*
 * An imaging property that carries a single slope distance value, fixed by the constructor and
 * always reported as the SlopeDistance property type.
 */
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class ImagePropertySlopeDistance : IImagePropertySlopeDistance
    {
        private double m_slopeDistance;

        public ImagePropertySlopeDistance(double slopeDistance)
        {
            SlopeDistance = slopeDistance;
        }

        public ImagingPropertyType ImagingPropertyType
        {
            get
            {
                // This is a constant, so the type does not depend on the stored distance.
                return ImagingPropertyType.SlopeDistance;
            }
        }

        public double SlopeDistance
        {
            get
            {
                return m_slopeDistance;
            }
            // The setter is private, and only the constructor assigns it, so the value stays as
            // constructed.
            private set
            {
                m_slopeDistance = value;
            }
        }
    }
}
