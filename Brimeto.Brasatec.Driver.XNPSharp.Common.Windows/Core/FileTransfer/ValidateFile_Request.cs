/*
 * Defines the request and response for the ValidateFile device call, function id 19. The request
 * carries an area, a file name and a TU32 checksum, written in that order by ToBinaryStream. The
 * response carries a TBool and a TU32; its ToBinaryStream and ParseBinaryStream handle them in the
 * same order, Equal first and Calculated second. Both classes share the same interface id and a
 * timeout of 30.
 */
using System;
using System.CodeDom.Compiler;
using System.CodeDom;
using System.IO;
using System.ComponentModel;

namespace Brimeto.Core.FileTransfer
{
    /// <summary>
    /// Sends a file reference together with a checksum value; the payload is the three fields
    /// below, in declared order.
    /// </summary>
    [Brimeto.Types.Request]
    internal class ValidateFile_Request : Brimeto.Types.Devices.DeviceRequest<ValidateFile_Request>
    {
        /// <summary>
        /// Area, name, checksum: the exact sequence ToBinaryStream writes.
        /// </summary>
        FileArea fFileArea;
        Brimeto.Types.TStringA fFileName;
        Brimeto.Types.TU32 fChecksum;
        public const byte Id = 19;
        #region constructor/destructor
        /// <summary>
        /// Starts with FileArea.None, an empty TStringA and a new TU32, so each field holds a value
        /// before the setters run.
        /// </summary>
        public ValidateFile_Request()
        {
            this.fFileArea = FileArea.None;
            this.fFileName = new Brimeto.Types.TStringA();
            this.fChecksum = new Brimeto.Types.TU32();
        }
        /// <summary>
        /// Stores all three arguments unchanged, with no checks on the checksum or name.
        /// </summary>
        public ValidateFile_Request(FileArea fileArea, Brimeto.Types.TStringA fileName, Brimeto.Types.TU32 checksum)
        {
            this.fFileArea = fileArea;
            this.fFileName = fileName;
            this.fChecksum = checksum;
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
        public Brimeto.Types.TU32 Checksum
        {
            get { return this.fChecksum; }
            set { this.fChecksum = value; }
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
                return ValidateFile_Request.Id;
            }
        }
        public override System.String Func_Name
        {
            get
            {
                return "ValidateFile";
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
        /// Writes area, then name, then checksum. Moving the checksum ahead of the name changes the
        /// byte layout of the request.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum(fFileArea, writer);
                fFileName.ToBinaryStream(writer);
                fChecksum.ToBinaryStream(writer);
            }
            catch (Exception exc)
            {
                // Rethrows unchanged with the original stack trace.
                throw;
            }
        }
        #endregion
    }

    /// <summary>
    /// Reply to ValidateFile_Request, holding the Equal flag and the Calculated value.
    /// </summary>
    [Brimeto.Types.Response]
    internal class ValidateFile_Response : Brimeto.Types.Devices.DeviceResponse<ValidateFile_Response>
    {
        /// <summary>
        /// Equal precedes Calculated here and in both serializers below.
        /// </summary>
        Brimeto.Types.TBool fEqual;
        Brimeto.Types.TU32 fCalculated;
        public const byte Id = 19;
        #region constructor/destructor
        /// <summary>
        /// Creates fresh TBool and TU32 instances, so both fields start with values.
        /// </summary>
        public ValidateFile_Response()
        {
            this.fEqual = new Brimeto.Types.TBool();
            this.fCalculated = new Brimeto.Types.TU32();
        }
        public ValidateFile_Response(Brimeto.Types.TBool equal, Brimeto.Types.TU32 calculated)
        {
            this.fEqual = equal;
            this.fCalculated = calculated;
        }
        #endregion

        #region properties
        public Brimeto.Types.TBool Equal
        {
            get { return this.fEqual; }
            set { this.fEqual = value; }
        }
        public Brimeto.Types.TU32 Calculated
        {
            get { return this.fCalculated; }
            set { this.fCalculated = value; }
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
                // Reports the request's constant, 19, not ValidateFile_Response.Id.
                return ValidateFile_Request.Id;
            }
        }
        public override System.String Func_Name
        {
            get
            {
                return "ValidateFile";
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
        /// Writes Equal, then Calculated; ParseBinaryStream reads them back by position in this
        /// same order.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                fEqual.ToBinaryStream(writer);
                fCalculated.ToBinaryStream(writer);
            }
            catch (Exception exc)
            {
                throw;
            }
        }
        /// <summary>
        /// Reads Equal and then Calculated. Parsed becomes Complete only after both succeed. If
        /// either read throws, Parsed becomes Failed and the exception propagates; when only the
        /// second read fails, Equal keeps its newly read value.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                Brimeto.Types.Globals.UnPack(reader, out fEqual);
                Brimeto.Types.Globals.UnPack(reader, out fCalculated);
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
