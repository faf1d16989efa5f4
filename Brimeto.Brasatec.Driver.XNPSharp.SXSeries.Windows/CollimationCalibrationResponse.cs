/*
 * Answers the collimation calibration request (function 15, interface 27) with two TD64 angles,
 * horizontal and vertical. They can be filled by the two-argument constructor or the properties.
 * ToBinaryStream writes them horizontal first, then vertical. The function name, id and interface
 * match CollimationCalibrationRequest, which is how the pair line up as one operation.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    [Response]
    class CollimationCalibrationResponse : DeviceResponse<CollimationCalibrationResponse>
    {
        /// <summary>
        /// Same code as CollimationCalibrationRequest, pairing this response with that request.
        /// </summary>
        public const byte FunctionCode = 15;

        /// <summary>
        /// Written first on the wire; verticalCollimationAngle follows it.
        /// </summary>
        private TD64 horizontalCollimationAngle;
        private TD64 verticalCollimationAngle;

        public CollimationCalibrationResponse()
        {
            // The horizontal angle is built from 0d, while the vertical one uses the parameterless
            // TD64 constructor.
            this.horizontalCollimationAngle = new TD64(0d);
            this.verticalCollimationAngle = new TD64();
        }

        /// <summary>
        /// ha becomes the horizontal angle and va the vertical one. Swapping the arguments would
        /// swap the angles on the wire.
        /// </summary>
        public CollimationCalibrationResponse(
            TD64 ha,
            TD64 va)
        {
            this.horizontalCollimationAngle = ha;
            this.verticalCollimationAngle = va;
        }

        public TD64 HorizontalAngle
        {
            get
            {
                return this.horizontalCollimationAngle;
            }
            set
            {
                this.horizontalCollimationAngle = value;
            }
        }

        public TD64 VerticalAngle
        {
            get
            {
                return this.verticalCollimationAngle;
            }
            set
            {
                this.verticalCollimationAngle = value;
            }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return FunctionCode; }
        }

        public override string Func_Name
        {
            get { return "GetCameraCollimationCalibration"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 27; }
        }

        public override TU16 DefaultTimeOut
        {
            // Matches the request's timeout of 0.
            get { return (ushort)0; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Horizontal goes out before vertical. A receiver must read them in that order or
                // the two angles trade places.
                this.horizontalCollimationAngle.ToBinaryStream(writer);
                this.verticalCollimationAngle.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Passes the original exception on unchanged.
                throw;
            }
        }
    }
}
