namespace Brimeto.Brasatec.Interfaces.Vision.Camera 
{
    /// <summary>
    /// Defines types of features available for a given ICamera.
    /// </summary>
    public class CameraFeatureType 
    {
        /// <summary>
        /// Defined Camera Features.
        /// </summary>
        public static readonly CameraFeatureType<ICameraFeatureImage> Image = new CameraFeatureType<ICameraFeatureImage>("Image");
        /// <summary>
        /// Defined Camera Features.
        /// </summary>
        public static readonly CameraFeatureType<ICameraFeaturePanorama> Panoramic = new CameraFeatureType<ICameraFeaturePanorama>("Panorama");
        /// <summary>
        /// Defined Camera Features.
        /// </summary>
        public static readonly CameraFeatureType<ICameraFeatureVideo> Video = new CameraFeatureType<ICameraFeatureVideo>("Video");
        /// <summary>
        /// Defined Camera Features.
        /// </summary>
        public static readonly CameraFeatureType<ICameraFeatureFocus> Focus = new CameraFeatureType<ICameraFeatureFocus>("Focus");
    }


    /// <summary>
    /// Defines types of features available for a given ICamera of the specified type TCameraFeature.
    /// <typeparam name="TCameraFeature">The associated ICameraFeeature</typeparam> 
    /// </summary>
    public class CameraFeatureType<TCameraFeature> : CameraFeatureType
        where TCameraFeature : ICameraFeature
    {
        /// <summary>
        /// Identity is by reference, since Equals is not overridden, so lookups must use the static
        /// instances on CameraFeatureType and not fresh instances with the same name.
        /// </summary>
        private readonly string m_Name;

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="name">The name of the feature type.</param>
        public CameraFeatureType(string name)
        {
            // The stored name can differ from the field name: Panoramic is built with the name
            // "Panorama".
            m_Name = name;
        }
        
        /// <summary>
        /// Returns a string description of this feature type.
        /// </summary>
        /// <returns>Name specified at construction.</returns>
        public override string ToString()
        {
            // This returns the name exactly as given, and returns null if null was passed.
            return m_Name;
        }
    }
}
