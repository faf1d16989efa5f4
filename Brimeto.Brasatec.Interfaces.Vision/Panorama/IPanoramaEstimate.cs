using Brimeto.Brasatec.Interfaces.Utilities.Time;
using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Panorama
{
    public interface IPanoramaEstimate
    {
        int ImagesCompleted { get; }

        int ImagesTotal { get; }

        int Progress { get; }

        ITimeEstimate TimeEstimate { get; }
    }
}
