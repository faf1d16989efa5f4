/*
 * Defines the request and response for the FileSize device call, function id 20. The request
 * carries one area and one file name, serialized and parsed in that order. The response holds
 * eight separate TU8 values, SizeA through SizeH, and its ToBinaryStream writes them one after
 * another in that letter order. Both classes use a default timeout of 2, lower than the 30 used by
 * the copy and validate calls in this group.
 */
using System;
using System.CodeDom.Compiler;
using System.CodeDom;
using System.IO;
using System.ComponentModel;

namespace Brimeto.Core.FileTransfer
{
    /// <summary>
    /// Names a single file on the device; the payload is its area followed by its name.
    /// </summary>
    [Brimeto.Types.Request]
    internal class FileSize_Request : Brimeto.Types.Devices.DeviceRequest<FileSize_Request>
    {
        /// <summary>
        /// Area then name: the same order ToBinaryStream writes and ParseBinaryStream reads.
        /// </summary>
        FileArea fFileArea;
        Brimeto.Types.TStringA fFileName;
        public const byte Id = 20;
        #region constructor/destructor
        /// <summary>
        /// Starts with FileArea.None and an empty TStringA, so every field has a value before the
        /// setters or ParseBinaryStream fill it.
        /// </summary>
        public FileSize_Request()
        {
            this.fFileArea = FileArea.None;
            this.fFileName = new Brimeto.Types.TStringA();
        }
        /// <summary>
        /// Stores both arguments unchanged, with no checks.
        /// </summary>
        public FileSize_Request(FileArea fileArea, Brimeto.Types.TStringA fileName)
        {
            this.fFileArea = fileArea;
            this.fFileName = fileName;
        }
        #endregion

        #region properties
        public FileArea FileArea
        {
            get { return this.fFileArea; }
            set { this.fFileArea = value; }
        }
        public Brimeto.Types.TStringA FileName
        {
            get { return this.fFileName; }
            set { this.fFileName = value; }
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
                return FileSize_Request.Id;
            }
        }
        public override System.String Func_Name
        {
            get
            {
                return "FileSize";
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
        /// Both FileSize classes return 2, while the other calls in this group return 30; request
        /// and response should keep matching values.
        /// </summary>
        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return 2;
            }
        }
        #endregion

        #region functions
        /// <summary>
        /// Writes the area and then the name; ParseBinaryStream reads them back by position, so
        /// this order must not change alone.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum(fFileArea, writer);
                fFileName.ToBinaryStream(writer);
            }
            catch (Exception exc)
            {
                // Rethrows with the original stack trace and leaves the object unchanged.
                throw;
            }
        }
        /// <summary>
        /// Reads area then name. Parsed becomes Complete only once both reads succeed; on any
        /// exception it becomes Failed and the exception is rethrown, with the area kept if the
        /// name read was the step that failed.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                fFileArea = (FileArea)Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<FileArea>(reader);
                Brimeto.Types.Globals.UnPack(reader, out fFileName);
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
    /// Reply to FileSize_Request; its payload is the eight TU8 fields below.
    /// </summary>
    [Brimeto.Types.Response]
    internal class FileSize_Response : Brimeto.Types.Devices.DeviceResponse<FileSize_Response>
    {
        /// <summary>
        /// Eight one-byte-type values stored separately; this class keeps them apart and does no
        /// combining or arithmetic on them.
        /// </summary>
        Brimeto.Types.TU8 fSizeA;
        Brimeto.Types.TU8 fSizeB;
        Brimeto.Types.TU8 fSizeC;
        Brimeto.Types.TU8 fSizeD;
        Brimeto.Types.TU8 fSizeE;
        Brimeto.Types.TU8 fSizeF;
        Brimeto.Types.TU8 fSizeG;
        Brimeto.Types.TU8 fSizeH;
        public const byte Id = 20;
        #region constructor/destructor
        /// <summary>
        /// Creates a fresh TU8 for each of the eight fields so none starts unset.
        /// </summary>
        public FileSize_Response()
        {
            this.fSizeA = new Brimeto.Types.TU8();
            this.fSizeB = new Brimeto.Types.TU8();
            this.fSizeC = new Brimeto.Types.TU8();
            this.fSizeD = new Brimeto.Types.TU8();
            this.fSizeE = new Brimeto.Types.TU8();
            this.fSizeF = new Brimeto.Types.TU8();
            this.fSizeG = new Brimeto.Types.TU8();
            this.fSizeH = new Brimeto.Types.TU8();
        }
        /// <summary>
        /// Takes the eight values positionally, A through H. All eight parameters share a type, so
        /// passing two in swapped positions compiles and silently changes their order on the wire.
        /// </summary>
        public FileSize_Response(Brimeto.Types.TU8 sizeA, Brimeto.Types.TU8 sizeB, Brimeto.Types.TU8 sizeC, Brimeto.Types.TU8 sizeD, Brimeto.Types.TU8 sizeE, Brimeto.Types.TU8 sizeF, Brimeto.Types.TU8 sizeG, Brimeto.Types.TU8 sizeH)
        {
            this.fSizeA = sizeA;
            this.fSizeB = sizeB;
            this.fSizeC = sizeC;
            this.fSizeD = sizeD;
            this.fSizeE = sizeE;
            this.fSizeF = sizeF;
            this.fSizeG = sizeG;
            this.fSizeH = sizeH;
        }
        #endregion

        #region properties
        public Brimeto.Types.TU8 SizeA
        {
            get { return this.fSizeA; }
            set { this.fSizeA = value; }
        }
        public Brimeto.Types.TU8 SizeB
        {
            get { return this.fSizeB; }
            set { this.fSizeB = value; }
        }
        public Brimeto.Types.TU8 SizeC
        {
            get { return this.fSizeC; }
            set { this.fSizeC = value; }
        }
        public Brimeto.Types.TU8 SizeD
        {
            get { return this.fSizeD; }
            set { this.fSizeD = value; }
        }
        public Brimeto.Types.TU8 SizeE
        {
            get { return this.fSizeE; }
            set { this.fSizeE = value; }
        }
        public Brimeto.Types.TU8 SizeF
        {
            get { return this.fSizeF; }
            set { this.fSizeF = value; }
        }
        public Brimeto.Types.TU8 SizeG
        {
            get { return this.fSizeG; }
            set { this.fSizeG = value; }
        }
        public Brimeto.Types.TU8 SizeH
        {
            get { return this.fSizeH; }
            set { this.fSizeH = value; }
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
                // Returns the request's constant, so request and reply both report 20.
                return FileSize_Request.Id;
            }
        }
        public override System.String Func_Name
        {
            get
            {
                return "FileSize";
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
                return 2;
            }
        }
        #endregion

        #region functions
        /// <summary>
        /// Writes SizeA first and SizeH last, one field per call. Reordering these lines changes
        /// the byte layout any reader of this stream depends on.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                fSizeA.ToBinaryStream(writer);
                fSizeB.ToBinaryStream(writer);
                fSizeC.ToBinaryStream(writer);
                fSizeD.ToBinaryStream(writer);
                fSizeE.ToBinaryStream(writer);
                fSizeF.ToBinaryStream(writer);
                fSizeG.ToBinaryStream(writer);
                fSizeH.ToBinaryStream(writer);
            }
            catch (Exception exc)
            {
                // Rethrows with the original stack trace; nothing is recorded on the object.
                throw;
            }
        }
        #endregion
    }
} // end namespace Brimeto.Core.FileTransfer
