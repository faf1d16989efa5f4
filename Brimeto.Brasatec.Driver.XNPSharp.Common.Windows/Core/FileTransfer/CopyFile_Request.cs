/*
 * Defines the request and response for the CopyFile device call. The request holds a source area
 * and file name plus a destination area and file name. ToBinaryStream writes them as area, name,
 * area, name, and ParseBinaryStream reads them back in that same order, so the two methods must be
 * changed together. The response has no fields: it writes nothing, and its parse step only sets
 * Parsed to Complete. Both classes return the same function id, name, interface id and timeout
 * values.
 */
using System;
using System.CodeDom.Compiler;
using System.CodeDom;
using System.IO;
using System.ComponentModel;

namespace Brimeto.Core.FileTransfer
{
    /// <summary>
    /// Carries the source and destination of a file copy to the device; only the four fields below
    /// form its payload.
    /// </summary>
    [Brimeto.Types.Request]
    internal class CopyFile_Request : Brimeto.Types.Devices.DeviceRequest<CopyFile_Request>
    {
        /// <summary>
        /// Declared as source area, source name, destination area, destination name; both
        /// serializers below follow this same order.
        /// </summary>
        FileArea fFromFileArea;
        Brimeto.Types.TStringA fFromFileName;
        FileArea fToFileArea;
        Brimeto.Types.TStringA fToFileName;
        public const byte Id = 1;
        #region constructor/destructor
        /// <summary>
        /// Starts both areas at FileArea.None and both names as new empty TStringA values, so the
        /// object holds values before ParseBinaryStream or the setters replace them.
        /// </summary>
        public CopyFile_Request()
        {
            this.fFromFileArea = FileArea.None;
            this.fFromFileName = new Brimeto.Types.TStringA();
            this.fToFileArea = FileArea.None;
            this.fToFileName = new Brimeto.Types.TStringA();
        }
        /// <summary>
        /// Stores the four arguments exactly as given, with no checks on the areas or names.
        /// </summary>
        public CopyFile_Request(FileArea fromFileArea, Brimeto.Types.TStringA fromFileName, FileArea toFileArea, Brimeto.Types.TStringA toFileName)
        {
            this.fFromFileArea = fromFileArea;
            this.fFromFileName = fromFileName;
            this.fToFileArea = toFileArea;
            this.fToFileName = toFileName;
        }
        #endregion

        #region properties
        public FileArea FromFileArea
        {
            get { return this.fFromFileArea; }
            set { this.fFromFileArea = value; }
        }
        public Brimeto.Types.TStringA FromFileName
        {
            get { return this.fFromFileName; }
            set { this.fFromFileName = value; }
        }
        public FileArea ToFileArea
        {
            get { return this.fToFileArea; }
            set { this.fToFileArea = value; }
        }
        public Brimeto.Types.TStringA ToFileName
        {
            get { return this.fToFileName; }
            set { this.fToFileName = value; }
        }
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
                return CopyFile_Request.Id;
            }
        }
        public override System.String Func_Name
        {
            get
            {
                return "CopyFile";
            }
        }
        public override System.Byte Func_InterfaceId
        {
            get
            {
                return 0x10;
            }
        }
        /// <summary>
        /// The same timeout value appears on CopyFile_Response, so changing one without the other
        /// makes the pair disagree.
        /// </summary>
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
        /// Writes the payload in wire order. Swapping any two of these lines breaks
        /// ParseBinaryStream, which reads by position and has no field markers to recover from.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum(fFromFileArea, writer);
                fFromFileName.ToBinaryStream(writer);
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum(fToFileArea, writer);
                fToFileName.ToBinaryStream(writer);
            }
            catch (Exception exc)
            {
                // A bare throw rethrows with the original stack trace; unlike the parse path,
                // nothing is recorded on the object first.
                throw;
            }
        }
        /// <summary>
        /// Reads the four fields in the order ToBinaryStream wrote them. Parsed becomes Complete
        /// only after the last read succeeds. If any read throws, Parsed becomes Failed, the
        /// exception propagates, and fields read before the failure keep their new values.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                fFromFileArea = (FileArea)Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<FileArea>(reader);
                Brimeto.Types.Globals.UnPack(reader, out fFromFileName);
                fToFileArea = (FileArea)Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<FileArea>(reader);
                Brimeto.Types.Globals.UnPack(reader, out fToFileName);
                // Set last, so Complete is never reported for a partly read request.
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
    /// Reply to CopyFile_Request; it has no payload fields of its own.
    /// </summary>
    [Brimeto.Types.Response]
    internal class CopyFile_Response : Brimeto.Types.Devices.DeviceResponse<CopyFile_Response>
    {
        public const byte Id = 1;
        #region constructor/destructor
        public CopyFile_Response()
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
                // Returns the request's constant, not CopyFile_Response.Id. Both equal 1 here, but
                // editing only the response's Id would not change what this returns.
                return CopyFile_Request.Id;
            }
        }
        public override System.String Func_Name
        {
            get
            {
                return "CopyFile";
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
        /// Empty body: the reply carries no payload, so serializing it writes zero bytes.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }
        /// <summary>
        /// Consumes no bytes from the reader and marks the response Complete.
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
