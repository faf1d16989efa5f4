// Stand-in for the spatial imaging interfaces of the vendor's contract library
// (Brimeto.Contracts.SpatialImaging), which no registry serves: the property interfaces that
// 046's camera properties implement, with the members those classes give.
namespace Brimeto.Contracts.SpatialImaging
{
    public interface ISpatialImagingProperty
    {
    }

    public interface IOptionalSpatialImagingProperty
    {
    }

    public interface ICameraProperty
    {
        double PixelSize { get; }
    }

    public interface IImageProperty
    {
        int ImageHeight { get; }
        int ImageWidth { get; }
        int SourceColumnInPixel { get; }
        int SourceHeightInPixel { get; }
        int SourceRowInPixel { get; }
        int SourceWidthInPixel { get; }
    }

    public interface IIntrinsicProperty
    {
        int HeightInPixel { get; }
        int WidthInPixel { get; }
        double PrincipalDistanceInPixel { get; }
        double PrincipalPointColumnInPixel { get; }
        double PrincipalPointRowInPixel { get; }
    }

    public interface IIntrinsicDistortionProperty
    {
        double AngularMagnification { get; }
        double AsymmetricCol { get; }
        double AsymmetricRow { get; }
        double Symmetric2 { get; }
        double Symmetric4 { get; }
        double Symmetric6 { get; }
        double Symmetric8 { get; }
        LensType Lens { get; }
    }

    public interface IExtrinsicCameraRelativeToTelescopeProperty
    {
        double CameraPositionX { get; }
        double CameraPositionY { get; }
        double CameraPositionZ { get; }
        double CameraRotationX { get; }
        double CameraRotationY { get; }
        double CameraRotationZ { get; }
        double HorizontalTrackerOffset { get; }
        double VerticalTrackerOffset { get; }
    }

    public interface IExtrinsicTelescopeRelativeToInstrumentProperty
    {
        double PositionX { get; }
        double PositionY { get; }
        double PositionZ { get; }
        double RotationX { get; }
        double RotationY { get; }
        double RotationZ { get; }
        double Trunnion { get; }
    }
}
