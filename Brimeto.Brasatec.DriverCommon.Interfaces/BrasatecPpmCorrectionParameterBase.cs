using Brimeto.Brasatec.Interfaces;

namespace Brimeto.Brasatec.DriverCommon.Interfaces
{
    /// <summary>
    /// Abstract base class for a BRASATEC ppm parameter implementation.
    /// This class can be used as a starting point for implementing the IBrasatecPpmCorrectionParameter interface.
    /// </summary>
    public abstract class BrasatecPpmCorrectionParameterBase : IBrasatecPpmCorrectionParameter
    {
        /// <summary>
        /// Gets the type of the interface.
        /// </summary>
        /// <value>The type of the interface.</value>
        /// <returns>
        /// A <see cref="T:Brimeto.Brasatec.InterfaceType"/> value.
        /// </returns>
        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            // Fixed, non-virtual tag naming the ppm correction parameter interface, so every
            // derived class reports the same type.
            get { return Brimeto.Brasatec.Interfaces.InterfaceType.PpmCorrectionParameter; }
        }

        /// <summary>
        /// When implemented in a derived class gets the CarrierWaveLength.
        /// </summary>
        public abstract double CarrierWaveLength
        {
            // Read-only and abstract; this base class gives no default, so each driver must supply
            // the carrier wavelength from its own instrument.
            get;
        }

        /// <summary>
        /// When implemented in a derived class gets the RefractiveIndex.
        /// </summary>
        public abstract double RefractiveIndex
        {
            // Read-only and abstract, with no default here; each derived driver must supply the
            // refractive index for its instrument.
            get;
        }
        
    }
}
