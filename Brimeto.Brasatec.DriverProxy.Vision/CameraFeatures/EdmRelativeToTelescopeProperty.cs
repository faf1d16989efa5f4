/*
 * Wraps a proxy to provide the extrinsic pose of the EDM relative to the telescope, as three
 * position values and three rotation values.
 */
using Brimeto.Contracts.SpatialImaging;
using Brimeto.ContractsProxy.Bridge.Features.Vision.Property;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace CameraFeatures
{
    class EdmRelativeToTelescopeProperty : ImagingPropertyBase, IImagePropertyExtrinsicEdmRelativeToTelescope
    {
        private readonly ExtrinsicEdmRelativeToTelescopeProperty contractProperty;

        public EdmRelativeToTelescopeProperty(IImagePropertyExtrinsicEdmRelativeToTelescopeProxy proxy)
            : base(proxy)
        {
            // Built once in the constructor from the proxy's contract data; all six getters below
            // read from this object, so the proxy is otherwise handed only to the base class.
            this.contractProperty = new ExtrinsicEdmRelativeToTelescopeProperty(
                IImagePropertyExtrinsicEdmRelativeToTelescopeProxy.getContractProperty(proxy));
        }

        public double EdmPositionX
        {
            get { return this.contractProperty.EdmPositionX; }
        }

        public double EdmPositionY
        {
            get { return this.contractProperty.EdmPositionY; }
        }

        public double EdmPositionZ
        {
            get { return this.contractProperty.EdmPositionZ; }
        }

        public double EdmRotationX
        {
            get { return this.contractProperty.EdmRotationX; }
        }

        public double EdmRotationY
        {
            get { return this.contractProperty.EdmRotationY; }
        }

        public double EdmRotationZ
        {
            get { return this.contractProperty.EdmRotationZ; }
        }
    }
}
