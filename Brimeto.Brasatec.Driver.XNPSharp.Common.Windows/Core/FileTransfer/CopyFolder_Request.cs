/*
 * Defines the request and response for the CopyFolder device call, under function id 8 on the same
 * interface id as the other file calls. The request holds a source area and folder name and a
 * destination area and folder name; ToBinaryStream emits them in that order and ParseBinaryStream
 * consumes them in the same order. The response has no payload: serializing it writes nothing and
 * parsing it reads nothing before marking it Complete. Request and response report identical id,
 * name, interface id and timeout values.
 */
using System;
using System.CodeDom.Compiler;
using System.CodeDom;
using System.IO;
using System.ComponentModel;

namespace Brimeto.Core.FileTransfer
{
    /// <summary>
    /// Names a source folder and a destination folder on the device; the payload is exactly the
    /// four fields below.
    /// </summary>
    [Brimeto.Types.Request]
    internal class CopyFolder_Request : Brimeto.Types.Devices.DeviceRequest<CopyFolder_Request>
    {
        /// <summary>
        /// Field order here matches the order ToBinaryStream writes and ParseBinaryStream reads.
        /// </summary>
        FileArea fFromFileArea;
        Brimeto.Types.TStringA fFromFolderName;
        FileArea fToFileArea;
        Brimeto.Types.TStringA fToFolderName;
        public const byte Id = 8;
        #region constructor/destructor
        /// <summary>
        /// Gives every field a value: both areas FileArea.None and both names fresh empty TStringA
        /// instances.
        /// </summary>
        public CopyFolder_Request()
        {
            this.fFromFileArea = FileArea.None;
            this.fFromFolderName = new Brimeto.Types.TStringA();
            this.fToFileArea = FileArea.None;
            this.fToFolderName = new Brimeto.Types.TStringA();
        }
        /// <summary>
        /// Takes source then destination arguments and stores them unchanged; callers must pass
        /// them in that order, as both parameters of each pair share a type.
        /// </summary>
        public CopyFolder_Request(FileArea fromFileArea, Brimeto.Types.TStringA fromFolderName, FileArea toFileArea, Brimeto.Types.TStringA toFolderName)
        {
            this.fFromFileArea = fromFileArea;
            this.fFromFolderName = fromFolderName;
            this.fToFileArea = toFileArea;
            this.fToFolderName = toFolderName;
        }
        #endregion

        #region properties
        public FileArea FromFileArea
        {
            get { return this.fFromFileArea; }
            set { this.fFromFileArea = value; }
        }
        public Brimeto.Types.TStringA FromFolderName
        {
            get { return this.fFromFolderName; }
            set { this.fFromFolderName = value; }
        }
        public FileArea ToFileArea
        {
            get { return this.fToFileArea; }
            set { this.fToFileArea = value; }
        }
        public Brimeto.Types.TStringA ToFolderName
        {
            get { return this.fToFolderName; }
            set { this.fToFolderName = value; }
        }
        [System.ComponentModel.DefaultValue(false)]
        public override System.Boolean IsInternal
        {
            get
            {
                return false;
            }
        }
        /// <summary>
        /// Serves as the function id for this call; CopyFolder_Response returns this same constant
        /// rather than its own.
        /// </summary>
        public override System.Byte Func_Id
        {
            get
            {
                return CopyFolder_Request.Id;
            }
        }
        public override System.String Func_Name
        {
            get
            {
                return "CopyFolder";
            }
        }
        public override System.Byte Func_InterfaceId
        {
            get
            {
                return 0x10;
            }
        }
        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return 30;
            }
        }
        #endregion

        #region functions
        /// <summary>
        /// Emits source area, source name, destination area, destination name. The reader side
        /// depends on this exact sequence, because nothing in the stream marks where one field ends
        /// and the next begins beyond what each field's own format carries.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum(fFromFileArea, writer);
                fFromFolderName.ToBinaryStream(writer);
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum(fToFileArea, writer);
                fToFolderName.ToBinaryStream(writer);
            }
            catch (Exception exc)
            {
                // Rethrows unchanged with the original stack trace; the object is left as it was.
                throw;
            }
        }
        /// <summary>
        /// Mirrors ToBinaryStream field for field. If any step throws, Parsed is set to Failed and
        /// the exception is rethrown. Fields already read keep their new values, so a failed object
        /// can hold a mix of old and new data.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                fFromFileArea = (FileArea)Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<FileArea>(reader);
                Brimeto.Types.Globals.UnPack(reader, out fFromFolderName);
                fToFileArea = (FileArea)Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<FileArea>(reader);
                Brimeto.Types.Globals.UnPack(reader, out fToFolderName);
                // Reached only after all four reads succeed.
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception exc)
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }

    /// <summary>
    /// Reply to CopyFolder_Request with no payload of its own.
    /// </summary>
    [Brimeto.Types.Response]
    internal class CopyFolder_Response : Brimeto.Types.Devices.DeviceResponse<CopyFolder_Response>
    {
        public const byte Id = 8;
        #region constructor/destructor
        public CopyFolder_Response()
        {
        }
        #endregion

        #region properties
        [System.ComponentModel.DefaultValue(false)]
        public override System.Boolean IsInternal
        {
            get
            {
                return false;
            }
        }
        public override System.Byte Func_Id
        {
            get
            {
                // Uses the request's Id; changing CopyFolder_Response.Id alone leaves this value
                // at 8.
                return CopyFolder_Request.Id;
            }
        }
        public override System.String Func_Name
        {
            get
            {
                return "CopyFolder";
            }
        }
        public override System.Byte Func_InterfaceId
        {
            get
            {
                return 0x10;
            }
        }
        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return 30;
            }
        }
        #endregion

        #region functions
        /// <summary>
        /// No payload, so nothing is written.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }
        /// <summary>
        /// Reads nothing from the stream and marks the response Complete.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception exc)
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
} // end namespace Brimeto.Core.FileTransfer
