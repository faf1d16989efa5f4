/*
 * Carries one received camera frame along with its sensor, laser-pointer flag, image settings,
 * movement status and exposure settings. Every property is set once in the constructor, and the
 * private setters keep the values fixed for listeners.
 */
using System;

namespace DeviceMessages
{
    /// <summary>
    /// Camera event that returns a camera frame.
    /// </summary>
    internal class FrameReceivedEventArgs : EventArgs
    {
        public Sensor Target { get; private set; }
        public bool UseLaserPointer { get; private set; }
        public CameraImageSettings ImageProps { get; private set; }
        public ExposureSettings2 Exposure { get; private set; }
        public byte[] Frame { get; private set; }
        public MovementStatus Movement { get; private set; }

        /// <summary>
        /// Event constructor.
        /// </summary>
        public FrameReceivedEventArgs(Sensor id, bool useLaserPointerCamera, byte[] frame, CameraImageSettings imageProperties, MovementStatus movementStatus, ExposureSettings2 exposureSettings) {
            Target = id;
            // Only the array reference is stored, so the caller and every listener share the same
            // byte buffer.
            Frame = frame;
            Movement = movementStatus;
            UseLaserPointer = useLaserPointerCamera;
            ImageProps = imageProperties;
            Exposure = exposureSettings;
        }
    }
}
