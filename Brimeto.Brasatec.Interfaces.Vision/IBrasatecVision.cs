using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Vision.Property;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Vision
{
    public interface IBrasatecVision : IBrasatecInterface
    {
        System.IO.Stream DecodeH264Frame(byte[] h264buffer, int width, int height);

        Interfaces.Vision.Camera.ICamera GetCamera(Interfaces.Vision.Camera.CameraInformation cameraId);

        bool HasCamera(Interfaces.Vision.Camera.CameraInformation cameraInformation);

        IEnumerable<Interfaces.Vision.Camera.CameraInformation> ListAvailableCameras();
    }
}
