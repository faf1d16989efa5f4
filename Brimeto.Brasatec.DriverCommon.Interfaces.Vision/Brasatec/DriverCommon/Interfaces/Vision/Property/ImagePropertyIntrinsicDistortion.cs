using System;
using Brimeto.Contracts.SpatialImaging;
using Brimeto.Brasatec.Interfaces.Vision.Property;
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    /// <summary>
    /// Image alignment data is a combination of positional and geometric correction applied to image acquired by optical instrument. Each 
    /// optical instrument has supports set of image alignments. Each image alignment defines parameter that be used to calculate position 
    /// angle in brimeto spaciial. Image alignment consist of Intrincic, IntrincicDistortion, IntrinsicImage, Extrincic Camera Relative To Telescope,
    ///  Extrincic EDM Relative To Telescope and Extrincic Trunnion Relative To Instrument.
    /// </summary>
    public class ImagePropertyIntrinsicDistortion : IImagePropertyIntrinsicDistortion
    {
        ///<summary>
        /// Imaging Property Type
        ///</summary>
        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.Distortion;

        /// <summary>
        /// Represents the type of lens of the optical instrument
        /// </summary>
        public LensType Lens { get; private set; }
        /// <summary>
        /// Angular magnification
        /// </summary>
        public double AngularMagnification { get; private set; }
        /// <summary>
        /// Represents the symmetric second degree parameter
        /// </summary>
        public double Symmetric2 { get; private set; }
        /// <summary>
        /// Represents the symmetric fourth degree parameter
        /// </summary>
        public double Symmetric4 { get; private set; }
        /// <summary>
        /// Represents the symmetric sixth degree parameter
        /// </summary>
        public double Symmetric6 { get; private set; }
        /// <summary>
        /// Represents the symmetric eighth degree parameter
        /// </summary>
        public double Symmetric8 { get; private set; }
        /// <summary>
        /// Represents the asymmetric row parameter
        /// </summary>
        public double AsymmetricRow { get; private set; }
        /// <summary>
        /// Represents the asymmetric column parameter
        /// </summary>
        public double AsymmetricCol { get; private set; }

        /// <summary>
        /// Create Image Alignment Intrinsic Distortion
        /// </summary>
        /// <param name="lens">Represents the type of lens of the optical. refer to LensType in Brimeto Spatial Interface Specification</param>
        /// <param name="angularMagnification">The angular magnification of image to be set</param>
        /// <param name="symmetric2">Represents the symmetric second degree parameter</param>
        /// <param name="symmetric4">Represents the symmetric fourth degree parameter</param>
        /// <param name="symmetric6">Represents the symmetric sixth degree parameter</param>
        /// <param name="symmetric8">Represents the symmetric eighth degree parameter</param>
        /// <param name="asymmetricRow">Represents the asymmetric row parameter</param>
        /// <param name="asymmetricCol">Represents the asymmetric column parameter</param>
        public ImagePropertyIntrinsicDistortion(LensType lens, double angularMagnification, double symmetric2, double symmetric4,
            double symmetric6, double symmetric8, double asymmetricRow, double asymmetricCol)
        {
            // The lens type and all seven coefficients are stored unchanged. Zero for every
            // symmetric and asymmetric term is a valid input, and nothing here forbids an angular
            // magnification of zero or a negative one. There is no check that the coefficients
            // suit the chosen lens type.
            Lens = lens;
            AngularMagnification = angularMagnification;
            // The symmetric terms are kept as separate fields for the second, fourth, sixth and
            // eighth degree. Swapping two of these constructor arguments still compiles, because
            // they are all doubles. Callers must therefore match the parameter order exactly, and
            // changing the order here would silently break existing callers.
            Symmetric2 = symmetric2;
            Symmetric4 = symmetric4;
            Symmetric6 = symmetric6;
            Symmetric8 = symmetric8;
            AsymmetricRow = asymmetricRow;
            AsymmetricCol = asymmetricCol;
        }
    }
}
