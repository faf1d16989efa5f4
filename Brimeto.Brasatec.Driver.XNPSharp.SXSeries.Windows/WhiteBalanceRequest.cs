/*
 * Builds the request that changes video white balance on one camera. It carries a Sensor and a
 * Phase that selects the white-balance type, and reports function id 5, interface 27, the name
 * ChangeVideoWhiteBalance and a default timeout of 2. ToBinaryStream writes both enums, sensor
 * first. ParseBinaryStream reads them in the same order and marks Parsed. WhiteBalanceResponse
 * shares code 5 and carries no payload back.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    [Request]
    class WhiteBalanceRequest : DeviceRequest<WhiteBalanceRequest>
    {
        /// <summary>
        /// Shared with WhiteBalanceResponse, which pairs with this request.
        /// </summary>
        public const byte FunctionCode = 5;

        private Sensor cameraId;
        /// <summary>
        /// Stored as a Phase enum.
        /// </summary>
        private Phase whiteBalanceType;

        public WhiteBalanceRequest()
        {
            this.cameraId = Sensor.None;
            // Phase.Phase1 is named explicitly rather than using default(Phase), so the default
            // does not depend on which member has the underlying value zero.
            this.whiteBalanceType = Phase.Phase1;
        }

        /// <summary>
        /// Argument order (camera, then type) is the wire order.
        /// </summary>
        public WhiteBalanceRequest(
            Sensor cameraId,
            Phase whiteBalanceType)
        {
            this.cameraId = cameraId;
            this.whiteBalanceType = whiteBalanceType;
        }

        public Sensor CameraId
        {
            get
            {
                return this.cameraId;
            }
            set
            {
                this.cameraId = value;
            }
        }

        public Phase WhiteBalanceType
        {
            get
            {
                return this.whiteBalanceType;
            }
            set
            {
                this.whiteBalanceType = value;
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
            get { return "ChangeVideoWhiteBalance"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 27; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return (ushort)2; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The sensor enum comes first and the Phase second. ParseBinaryStream relies on
                // this order.
                CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
                CalrivoSerializeRoot.WriteEnum<Phase>(this.whiteBalanceType, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the two enums in the order ToBinaryStream wrote them.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                // If this read throws, cameraId has already been replaced while Parsed becomes
                // Failed.
                this.whiteBalanceType = (Phase)CalrivoSerializeRoot.ReadEnum<Phase>(reader);
                // Set only after both enums are read.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failure is recorded and the exception is passed on.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
