using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core;
using Brimeto.Core.FileTransfer;

namespace Brimeto.Core.FileTransfer
{
    /// <summary>
    /// Move / Rename a file on the device.
    /// </summary>
    [Request]
    class MoveFile_Request : DeviceRequest<MoveFile_Request>
    {
        /// <summary>
        /// The device matches this id within interface 16, and MoveFile_Response reports the same
        /// id, so the two must change together.
        /// </summary>
        public const byte Id = 12;

        /// <summary>
        /// The source and target each carry their own area, so a move may cross file areas as well
        /// as rename within one.
        /// </summary>
        private FileArea fromFileArea;
        private TStringA fromFileName;
        private FileArea toFileArea;
        private TStringA toFileName;

        /// <summary>
        /// Move / Rename a file on the device.
        /// </summary>
        public MoveFile_Request()
        {
            // The defaults are FileArea.None and an empty name, so a request built with no
            // arguments still serializes without a null name.
            this.fromFileArea = FileArea.None;
            this.fromFileName = new TStringA();
            this.toFileArea = FileArea.None;
            this.toFileName = new TStringA();
        }

        /// <summary>
        /// Move / Rename a file on the device.
        /// </summary>
        /// <param name="fromFileArea">Source file area</param>
        /// <param name="fromFileName">Source file name</param>
        /// <param name="toFileArea">Target file area</param>
        /// <param name="toFileName">Target file name</param>
        public MoveFile_Request(FileArea fromFileArea, TStringA fromFileName, FileArea toFileArea, TStringA toFileName)
        {
            // The name objects are stored as given, not copied, so later changes to them show up
            // in this request.
            this.fromFileArea = fromFileArea;
            this.fromFileName = fromFileName;
            this.toFileArea = toFileArea;
            this.toFileName = toFileName;
        }

        /// <summary>
        /// Source file area
        /// </summary>
        public FileArea FromFileArea
        {
            get { return this.fromFileArea; }
            set { this.fromFileArea = value; }
        }

        /// <summary>
        /// Source file name
        /// </summary>
        public TStringA FromFileName
        {
            get { return this.fromFileName; }
            set { this.fromFileName = value; }
        }

        /// <summary>
        /// Target file area
        /// </summary>
        public FileArea ToFileArea
        {
            get { return this.toFileArea; }
            set { this.toFileArea = value; }
        }

        /// <summary>
        ///  Target file name
        /// </summary>
        public TStringA ToFileName
        {
            get { return this.toFileName; }
            set { this.toFileName = value; }
        }

        /// <summary>
        /// JCI Serial only - if true this function is not available to JCI GUI Tools.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        /// <summary>
        /// Function ID: FTP:12
        /// </summary>
        public override byte Func_Id
        {
            get { return MoveFile_Request.Id; }
        }

        /// <summary>
        /// Function Name: MoveFile
        /// </summary>
        public override string Func_Name
        {
            get { return "MoveFile"; }
        }

        /// <summary>
        /// Function Interface: FTP
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { return 16; }
        }

        /// <summary>
        /// Default Timeout in seconds: 30
        /// </summary>
        public override TU16 DefaultTimeOut => 30;

        /// <summary>
        /// Serializes the request.
        /// </summary>
        /// <param name="writer"></param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The wire order is source area, source name, target area, target name, and the device
            // reads the fields in that order.
            try
            {
                // The area goes through WriteEnum, so its encoded size follows that helper and not
                // the enum's underlying type.
                CalrivoSerializeRoot.WriteEnum(this.fromFileArea, writer);
                this.fromFileName.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum(this.toFileArea, writer);
                this.toFileName.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // This rethrow keeps the original stack trace and adds no handling, so callers see
                // the writer's own exception.
                throw;
            }
        }
    }
}
