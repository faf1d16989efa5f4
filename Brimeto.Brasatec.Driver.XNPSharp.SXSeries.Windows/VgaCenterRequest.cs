/*
 * Holds the request to set the VGA center and zoom on one camera: a Sensor, a TU16 column, a TU16
 * row and a TU32 zoom factor. It reports function id 13, interface 27, the name SetVgaCenter and a
 * default timeout of 2. This class overrides no stream method, so any byte layout for these fields
 * comes from DeviceRequest<VgaCenterRequest>.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.ComponentModel;

namespace DeviceMessages
{
    [Request]
    class VgaCenterRequest : DeviceRequest<VgaCenterRequest>
    {
        /// <summary>
        /// Returned by Func_Id.
        /// </summary>
        public const byte FunctionCode = 13;

        private Sensor cameraId;
        /// <summary>
        /// Column and row are TU16 here, while SpotExposureRequest uses TD64 for its position.
        /// </summary>
        private TU16 vgaColumn;
        private TU16 vgaRow;
        /// <summary>
        /// The zoom is the only TU32 among these messages.
        /// </summary>
        private TU32 zoomFactor;

        /// <summary>
        /// The camera starts as Sensor.None, and the three numbers start from parameterless
        /// constructors.
        /// </summary>
        public VgaCenterRequest()
        {
            this.cameraId = Sensor.None;
            this.vgaColumn = new TU16();
            this.vgaRow = new TU16();
            this.zoomFactor = new TU32();
        }

        /// <summary>
        /// Parameters run camera, column, row, zoom, the same order as the fields.
        /// </summary>
        public VgaCenterRequest(
            Sensor cameraId,
            TU16 vgaColumn,
            TU16 vgaRow,
            TU32 zoomFactor)
        {
            this.cameraId = cameraId;
            this.vgaColumn = vgaColumn;
            this.vgaRow = vgaRow;
            this.zoomFactor = zoomFactor;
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

        public TU16 VgaColumn
        {
            get
            {
                return this.vgaColumn;
            }
            set
            {
                this.vgaColumn = value;
            }
        }

        public TU16 VgaRow
        {
            get
            {
                return this.vgaRow;
            }
            set
            {
                this.vgaRow = value;
            }
        }

        public TU32 ZoomFactor
        {
            get
            {
                return this.zoomFactor;
            }
            set
            {
                this.zoomFactor = value;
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
            get { return "SetVgaCenter"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 27; }
        }

        public override TU16 DefaultTimeOut
        {
            // Same default timeout as the other setting requests.
            get { return (ushort)2; }
        }
    }
}
