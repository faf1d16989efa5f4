/*
 * Holds the reply to function 6 on interface 0x31: the name of a panorama header file as a
 * TStringA, and a FileArea value. ToBinaryStream writes the name as a device value and then the
 * area as an enum, in that order. StartPanoramaPlanarFrameRequest shares code 6 with this reply.
 */
namespace DeviceMessages
{
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Core.FileTransfer;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Response]
    internal class StartPanoramaPlanarFrameResponse : DeviceResponse<StartPanoramaPlanarFrameResponse>
    {
        /// <summary>
        /// Must match Func_Id and StartPanoramaPlanarFrameRequest.RequestCode so this reply pairs
        /// with the start request.
        /// </summary>
        public const byte RequestCode = 6;
        private TStringA headerFileName;
        private FileArea headerFileArea;

        public StartPanoramaPlanarFrameResponse()
        {
            // A fresh TStringA lets a default-built response be serialized without dereferencing
            // null. The area starts as the FileArea default.
            this.headerFileName = new TStringA();
            this.headerFileArea = default(FileArea);
        }

        /// <summary>
        /// The parameter names differ from the field names. The first parameter fills
        /// headerFileName and the second fills headerFileArea.
        /// </summary>
        public StartPanoramaPlanarFrameResponse(TStringA panoramaHeaderFileName, FileArea panoramaHeaderFileArea)
        {
            this.headerFileName = panoramaHeaderFileName;
            this.headerFileArea = panoramaHeaderFileArea;
        }

        [DefaultValue(false)]
        public override bool IsInternal =>
            false;
        public override byte Func_Id =>
            6;
        public override string Func_Name =>
            "StartPanoramaPlanarFrame";
        public override byte Func_InterfaceId =>
            0x31;
        public override TU16 DefaultTimeOut =>
            (TU16)0;
        public TStringA HeaderFileName
        {
            get => 
                this.headerFileName;
            set => 
                this.headerFileName = value;
        }

        public FileArea HeaderFileArea
        {
            get => 
                this.headerFileArea;
            set => 
                this.headerFileArea = value;
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            ((DeviceValueType) this.headerFileName).ToBinaryStream(writer);
            // The area is written after the name, so any reader must consume the string before the
            // enum.
            CalrivoSerializeRoot.WriteEnum<FileArea>(this.headerFileArea, writer);
        }
    }
}
