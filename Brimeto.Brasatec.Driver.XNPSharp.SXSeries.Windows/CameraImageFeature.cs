/*
 * Takes still images through the instrument and builds the capture parameters a caller can set for
 * them. Both capture paths end in the overload that takes parameters. That overload brackets its
 * work with CommandBegin and CommandEnd and pulls the white balance out of the parameters. It then
 * gets the image stream and format from the instrument and wraps them, with the current zoom step,
 * into a StillImageCapture.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace DeviceMessages;

internal class CameraImageFeature : CameraFeatureImageBase
{
    private readonly InstrumentSensor _sensor;
    private readonly SensorCamera _camera;

    public CameraImageFeature(InstrumentSensor sensor, SensorCamera camera)
    {
        _sensor = sensor;
        _camera = camera;
    }

    public override IEnumerable<CaptureParameterType> ListSupportedCaptureParameterTypes()
    {
        yield return CaptureParameterType.ImageFormat;
        yield return CaptureParameterType.Quality;
        yield return CaptureParameterType.ImageSize;
        yield return CaptureParameterType.WhiteBalance;
        yield return CaptureParameterType.Zoom;
    }

    protected override ICapture CaptureImageInternal()
    {
        // With no parameters given, the camera's stored parameters are used, keeping only the
        // image capture ones.
        return CaptureImageInternal(_camera.Parameter.OfType<IImageCaptureParameter>());
    }

    protected override ICapture CaptureImageInternal(IEnumerable<IImageCaptureParameter> captureParameters)
    {
        _sensor.CommandBegin("CaptureImage");
        try
        {
            // The parameters are copied to an array once, so the incoming sequence is enumerated
            // only a single time for both filters below.
            IImageCaptureParameter[] array = captureParameters.ToArray();
            // Stays 0 when no white balance parameter is present. SingleOrDefault throws if there
            // are two, and that exception goes through the catch like any other.
            WhiteBalanceType whiteBalance = 0;
            ICaptureParameterWhiteBalance captureParameterWhiteBalance =
                array.OfType<ICaptureParameterWhiteBalance>().SingleOrDefault();
            if (captureParameterWhiteBalance != null)
            {
                whiteBalance = captureParameterWhiteBalance.WhiteBalanceType;
            }

            Stream image =
                _sensor.Instrument.CaptureStillImage(array.OfType<ICaptureParameter>().ToArray(), _camera.CameraInfo, out CameraImageSettings format);
            // The zoom step from the instrument goes in as the digital zoom; the image width and
            // height come from the capture's format.
            int zoomStep = _sensor.Instrument.GetZoomStep(_camera.CameraInfo);
            return new StillImageCapture(0, image, whiteBalance, format, _camera.Properties, zoomStep, 0);
        }
        catch (Exception ex)
        {
            _sensor.LogAndThrowException(Logger.GetMethodName(), ex);
        }
        finally
        {
            // Runs on success and failure alike, so the CommandBegin above is always matched.
            _sensor.CommandEnd();
        }

        // Reached only if LogAndThrowException returns instead of throwing.
        return null;
    }

    public override bool IsSupported(CaptureParameterType captureParameterType)
    {
        return ListSupportedCaptureParameterTypes().Contains(captureParameterType);
    }

    /// <summary>
    /// Still images come as JPEG; the image sizes are the camera's, the zoom is the current step.
    /// </summary>
    public override ICaptureParameter CreateCaptureParameter(CaptureParameterType type)
    {
        if (!IsSupported(type))
        {
            throw new ArgumentException("Unsupported capture parameter type.", "type");
        }

        switch (type)
        {
            case CaptureParameterType.ImageSize:
                // The first supported resolution becomes the default; First throws if the camera
                // lists none.
                return new CaptureParameterImageResolution(_camera.SupportedResolutions, _camera.SupportedResolutions.First());
            case CaptureParameterType.WhiteBalance:
                return new CaptureParameterWhiteBalance((WhiteBalanceType[])Enum.GetValues(typeof(WhiteBalanceType)), WhiteBalanceType.Automatic);
            case CaptureParameterType.Zoom:
                // The only offered value is 1.0, while the current value is the instrument's zoom
                // step.
                return new CaptureParameterOpticalZoom(new[] { 1.0 }, _sensor.Instrument.GetZoomStep(_camera.CameraInfo));
            default:
                // Both ImageFormat and Quality land here, so each gets the same format parameter
                // with 100 as its value.
                return new CaptureParameterImageFormat(new[] { ImageFormatType.Jpeg }, 100);
        }
    }
}
