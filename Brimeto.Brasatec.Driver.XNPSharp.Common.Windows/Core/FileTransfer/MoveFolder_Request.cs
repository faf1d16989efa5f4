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
    /// Move / Rename a folder and its content on the device.
    /// </summary>
    [Request]
    class MoveFolder_Request : DeviceRequest<MoveFolder_Request>
    {
        /// <summary>
        /// The device matches this id within interface 16, and MoveFolder_Response uses the same
        /// value.
        /// </summary>
        public const byte Id = 15;

        /// <summary>
        /// Like MoveFile, this carries separate source and target areas, so a folder may move
        /// between areas.
        /// </summary>
        private FileArea fromFileArea;
        private TStringA fromFolderName;
        private FileArea toFileArea;
        private TStringA toFolderName;

        /// <summary>
        /// Move / Rename a folder and its content on the device.
        /// </summary>
        public MoveFolder_Request()
        {
            // The bare constructor gives areas of None and empty names, so serialization does not
            // hit null.
            this.fromFileArea = FileArea.None;
            this.fromFolderName = new TStringA();
            this.toFileArea = FileArea.None;
            this.toFolderName = new TStringA();
        }

        /// <summary>
        /// Move / Rename a folder and its content on the device.
        /// </summary>
        /// <param name="fromFileArea">Source file area</param>
        /// <param name="fromFolderName">Source folder name</param>
        /// <param name="toFileArea">Target file area</param>
        /// <param name="toFolderName">Target folder name</param>
        public MoveFolder_Request(FileArea fromFileArea, TStringA fromFolderName, FileArea toFileArea, TStringA toFolderName)
        {
            // The name objects are kept by reference.
            this.fromFileArea = fromFileArea;
            this.fromFolderName = fromFolderName;
            this.toFileArea = toFileArea;
            this.toFolderName = toFolderName;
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
        /// Source folder name
        /// </summary>
        public TStringA FromFolderName
        {
            get { return this.fromFolderName; }
            set { this.fromFolderName = value; }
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
        /// Target folder name
        /// </summary>
        public TStringA ToFolderName
        {
            get { return this.toFolderName; }
            set { this.toFolderName = value; }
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
        /// Function ID: FTP:15
        /// </summary>
        public override byte Func_Id
        {
            get { return MoveFolder_Request.Id; }
        }

        /// <summary>
        /// Function Name: MoveFolder
        /// </summary>
        public override string Func_Name
        {
            get { return "MoveFolder"; }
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
            // The wire order is source area, source name, target area, target name, and
            // ParseBinaryStream must mirror it exactly.
            try
            {
                CalrivoSerializeRoot.WriteEnum(this.fromFileArea, writer);
                this.fromFolderName.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum(this.toFileArea, writer);
                this.toFolderName.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // This only rethrows.
                throw;
            }
        }

        /// <summary>
        /// De-Serializes the parameters from the request.
        /// </summary>
        /// <param name="reader"></param>
        /// <param name="count"></param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // The fields are read back in the order ToBinaryStream wrote them, and swapping any
            // two would misread every field after them.
            try
            {
                // The enum width read here must match what WriteEnum produced for the source area.
                this.fromFileArea = (FileArea)CalrivoSerializeRoot.ReadEnum<FileArea>(reader);
                Globals.UnPack<TStringA>(reader, out this.fromFolderName);
                // The target area starts right after the source name, so it depends on the name
                // having been unpacked fully.
                this.toFileArea = (FileArea)CalrivoSerializeRoot.ReadEnum<FileArea>(reader);
                Globals.UnPack<TStringA>(reader, out this.toFolderName);
                // Complete is set only after all four fields are read.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // If the read fails partway, earlier fields may already be overwritten while
                // Parsed says Failed.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

    }
}
