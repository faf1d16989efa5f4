/*
 * Defines binary messages and variables for one device interface, each as a class that pairs fixed
 * identifying metadata with a matching pair of serialize and parse methods. Most command ids
 * appear on both a request and a response: the sender fills a request, and ToBinaryStream writes
 * its fields in declaration order. The receiving class is filled by ParseBinaryStream, which reads
 * the same fields back in the same order. Every message class reports interface id 14 and a
 * default timeout of zero, and differs from the others only by its command id, its name and its
 * fields. Parsing sets the inherited Parsed status to Complete once every field has been unpacked,
 * or to Failed before rethrowing. The two variable classes add value equality over their fields.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Response to command 69 carrying two TD64 values; its body is exactly the horizontal value
    /// followed by the vertical value, and this class writes no other bytes.
    /// </summary>
    [ResponseAttribute()]
    internal class LaserPointerCollimationCalibrationResponse : DeviceResponse<LaserPointerCollimationCalibrationResponse>
    {
        #region START OF HEADER FILE FOR RESPONSE GETLASERPOINTERCOLLIMATIONCALIBRATION


        /// <summary>
        /// Func_Id returns this constant, so changing it changes the id that every instance of this
        /// type reports.
        /// </summary>
        public const byte CommandId = 69;


        /// <summary>
        /// Set by a constructor, by the property setter, or by ParseBinaryStream, which overwrites
        /// it through an out argument.
        /// </summary>
        private TD64 _horizontalAngleVal;

        private TD64 _verticalAngleVal;


        /// <summary>
        /// Gives both angles a TD64 value, so ToBinaryStream has something to write even if
        /// ParseBinaryStream is never called.
        /// </summary>
        public LaserPointerCollimationCalibrationResponse() {
            _horizontalAngleVal = new TD64();

            _verticalAngleVal = new TD64();

        }


        /// <summary>
        /// Stores the given values exactly as passed, with no range check; ha becomes
        /// HorizontalAngle and va becomes VerticalAngle.
        /// </summary>
        public LaserPointerCollimationCalibrationResponse(TD64 ha, TD64 va)
        {
            this._horizontalAngleVal = ha;

            this._verticalAngleVal = va;

        }


        #region PROPERTIES


        public TD64 HorizontalAngle
        {
            // Returns the stored field directly, so a value assigned here or by parsing is what
            // the next ToBinaryStream call writes.
            get { return _horizontalAngleVal; }
            set { _horizontalAngleVal = value; }
        }


        public TD64 VerticalAngle
        {
            get { return _verticalAngleVal; }
            set { _verticalAngleVal = value; }

        }


        /// <summary>
        /// The DefaultValue attribute only annotates metadata; the getter returns false whatever
        /// the attribute says.
        /// </summary>
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }

        public override byte Func_Id { get { return CommandId; } }

        /// <summary>
        /// Matches the function name that the command's other classes in this document use, so the
        /// name and Func_Id identify the same function.
        /// </summary>
        public override string Func_Name { get { return "GetLaserPointerCollimationCalibration"; } }

        public override byte Func_InterfaceId { get { return 14; } }


        /// <summary>
        /// Returns zero, as every message class in this document does; how zero is interpreted is
        /// decided by the code that reads this property.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }


        #endregion


        #endregion EOF FOR FUNC ID


        #region STREAMING METHODS

        /// <summary>
        /// Serialize the Object to BinaryStream
        /// </summary>
        /// <param name="writer">The Binary Writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Horizontal is written before vertical, and ParseBinaryStream reads them in that
                // same order; reordering only one of the two methods would swap the angles for
                // whoever reads the stream.
                this._horizontalAngleVal.ToBinaryStream(writer);
                this._verticalAngleVal.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                // Rethrows the original exception with its stack trace intact; if the vertical
                // write fails, the horizontal bytes are already in the stream.
                throw;
            }

        }


        #region DECODE SEQUENCE

        /// <summary>
        /// Initialize the Object based on Binary Stream
        /// </summary>
        /// <param name="reader">Reader Stream</param>
        /// <param name="count">Number of bytes</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads the horizontal angle first, which mirrors the write order in
                // ToBinaryStream.
                Globals.UnPack(reader, out _horizontalAngleVal);

                Globals.UnPack(reader, out _verticalAngleVal);


                // Reached only after both fields unpack; if the second UnPack throws, the
                // horizontal field already holds the newly read value while Parsed ends as Failed.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The status is recorded before rethrowing, so a caller that catches the exception
                // can still find Failed on this instance.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }

        }

        #endregion

        #endregion

    }

    /// <summary>
    /// Request for command 70 whose whole body is a single LaserLockSettings value.
    /// </summary>
    [RequestAttribute()]
    internal class SetActiveTargetPrism2Request : DeviceRequest<SetActiveTargetPrism2Request>
    {
        #region START OF HEADER FILE FOR REQUEST SETACTIVETARGETPRISM2


        /// <summary>
        /// Shared with SetActiveTargetPrism2Response, which reports the same Func_Id and Func_Name.
        /// </summary>
        public const byte CommandId = 70;


        private LaserLockSettings _prismTargetVal;


        /// <summary>
        /// The default instance holds a new LaserLockSettings, so serialization has a value to
        /// write before PrismTarget is assigned.
        /// </summary>
        public SetActiveTargetPrism2Request()

        {
            _prismTargetVal = new LaserLockSettings();

        }


        /// <summary>
        /// The argument becomes PrismTarget unchanged, even though its name differs from the
        /// property's name.
        /// </summary>
        public SetActiveTargetPrism2Request(LaserLockSettings prismTarget2)
        {
            this._prismTargetVal = prismTarget2;

        }


        #region PROPERTIES


        public LaserLockSettings PrismTarget
        {
            // Whatever is stored here is written as the entire request body.
            get { return _prismTargetVal; }
            set { _prismTargetVal = value; }

        }


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }

        public override byte Func_Id { get { return CommandId; } }

        public override string Func_Name { get { return "SetActiveTargetPrism2"; } }

        /// <summary>
        /// Every class in this document returns the same interface id, so only the command or
        /// variable id tells them apart within that interface.
        /// </summary>
        public override byte Func_InterfaceId { get { return 14; } }


        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }


        #endregion


        #endregion EOF FOR FUNC ID


        #region STREAMING METHODS

        /// <summary>
        /// Serialize the Object to BinaryStream
        /// </summary>
        /// <param name="writer">The Binary Writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The body is just the LaserLockSettings encoding, the same layout that
                // GetPrismTarget2Response writes and reads.
                this._prismTargetVal.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                throw;
            }

        }


        #region DECODE SEQUENCE

        /// <summary>
        /// Initialize the Object based on Binary Stream
        /// </summary>
        /// <param name="reader">Reader Stream</param>
        /// <param name="count">Number of bytes</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Parsing a request reads that one field back, so the class can be decoded as well
                // as sent.
                Globals.UnPack(reader, out _prismTargetVal);


                // Set only after the single field unpacks; any exception skips this line and goes
                // to the catch block.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }

        }

        #endregion

        #endregion

    }

    /// <summary>
    /// Response to command 70 with an empty body: ToBinaryStream writes nothing and
    /// ParseBinaryStream reads nothing.
    /// </summary>
    [ResponseAttribute()]
    internal class SetActiveTargetPrism2Response : DeviceResponse<SetActiveTargetPrism2Response>
    {
        #region START OF HEADER FILE FOR RESPONSE SETACTIVETARGETPRISM2


        public const byte CommandId = 70;


        /// <summary>
        /// Has no fields to initialise, because this response carries only its identity.
        /// </summary>
        public SetActiveTargetPrism2Response() {

        }

        #region PROPERTIES


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }

        public override byte Func_Id { get { return CommandId; } }

        public override string Func_Name { get { return "SetActiveTargetPrism2"; } }

        public override byte Func_InterfaceId { get { return 14; } }


        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }


        #endregion


        #endregion EOF FOR FUNC ID


        #region STREAMING METHODS

        /// <summary>
        /// Serialize the Object to BinaryStream
        /// </summary>
        /// <param name="writer">The Binary Writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }


        #region DECODE SEQUENCE

        /// <summary>
        /// Initialize the Object based on Binary Stream
        /// </summary>
        /// <param name="reader">Reader Stream</param>
        /// <param name="count">Number of bytes</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Nothing is read, so this marks Complete without touching the reader.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }

        }

        #endregion

        #endregion

    }

    /// <summary>
    /// Request for command 71 with an empty body; the settings come back in
    /// GetPrismTarget2Response.
    /// </summary>
    [RequestAttribute()]
    internal class GetPrismTarget2Request : DeviceRequest<GetPrismTarget2Request>
    {
        #region START OF HEADER FILE FOR REQUEST GETPRISMTARGET2


        public const byte CommandId = 71;


        /// <summary>
        /// No fields to set, so every instance serializes to zero bytes.
        /// </summary>
        public GetPrismTarget2Request()

        {

        }


        #region PROPERTIES


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }

        public override byte Func_Id { get { return CommandId; } }

        public override string Func_Name { get { return "GetPrismTarget2"; } }

        public override byte Func_InterfaceId { get { return 14; } }


        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }


        #endregion


        #endregion EOF FOR FUNC ID


        #region STREAMING METHODS

        /// <summary>
        /// Serialize the Object to BinaryStream
        /// </summary>
        /// <param name="writer">The Binary Writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }


        #region DECODE SEQUENCE

        /// <summary>
        /// Initialize the Object based on Binary Stream
        /// </summary>
        /// <param name="reader">Reader Stream</param>
        /// <param name="count">Number of bytes</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The body is empty, so parsing consists of marking Complete.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }

        }

        #endregion

        #endregion

    }

    /// <summary>
    /// Response to command 71 carrying one LaserLockSettings, laid out exactly like the body of
    /// SetActiveTargetPrism2Request.
    /// </summary>
    [ResponseAttribute()]
    internal class GetPrismTarget2Response : DeviceResponse<GetPrismTarget2Response>
    {
        #region START OF HEADER FILE FOR RESPONSE GETPRISMTARGET2


        public const byte CommandId = 71;


        private LaserLockSettings _prismTargetVal;


        public GetPrismTarget2Response() {
            // Ensures PrismTarget holds a value before any parse, so serializing a default
            // instance writes a default LaserLockSettings.
            _prismTargetVal = new LaserLockSettings();

        }


        /// <summary>
        /// Lets a caller build a response from settings it already holds; the value is stored
        /// unchanged.
        /// </summary>
        public GetPrismTarget2Response(LaserLockSettings prismTarget2)
        {
            this._prismTargetVal = prismTarget2;

        }


        #region PROPERTIES


        public LaserLockSettings PrismTarget
        {
            get { return _prismTargetVal; }
            set { _prismTargetVal = value; }

        }


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }

        public override byte Func_Id { get { return CommandId; } }

        public override string Func_Name { get { return "GetPrismTarget2"; } }

        public override byte Func_InterfaceId { get { return 14; } }


        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }


        #endregion


        #endregion EOF FOR FUNC ID


        #region STREAMING METHODS

        /// <summary>
        /// Serialize the Object to BinaryStream
        /// </summary>
        /// <param name="writer">The Binary Writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Writes the same single-field layout that ParseBinaryStream below expects.
                this._prismTargetVal.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                throw;
            }

        }


        #region DECODE SEQUENCE

        /// <summary>
        /// Initialize the Object based on Binary Stream
        /// </summary>
        /// <param name="reader">Reader Stream</param>
        /// <param name="count">Number of bytes</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Replaces the settings object created by the default constructor with the one
                // unpacked from the stream.
                Globals.UnPack(reader, out _prismTargetVal);


                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }

        }

        #endregion

        #endregion

    }

    /// <summary>
    /// Request for command 72 carrying one TD64 value as its entire body.
    /// </summary>
    [RequestAttribute()]
    internal class SetTrunnionAxisErrorRequest : DeviceRequest<SetTrunnionAxisErrorRequest>
    {
        #region START OF HEADER FILE FOR REQUEST SETTRUNNIONAXISERROR


        /// <summary>
        /// Shared with SetTrunnionAxisErrorResponse; command 73, which follows, reports the same
        /// value back.
        /// </summary>
        public const byte CommandId = 72;


        private TD64 _trunnionAxisErrorVal;


        public SetTrunnionAxisErrorRequest()

        {
            // Starts from a parameterless TD64, so a request sent without setting
            // TrunnionAxisError writes that default value.
            _trunnionAxisErrorVal = new TD64();

        }


        public SetTrunnionAxisErrorRequest(TD64 trunnionAxisError)
        {
            // Stores the given value as is; no range check is made before it is sent.
            this._trunnionAxisErrorVal = trunnionAxisError;

        }


        #region PROPERTIES


        public TD64 TrunnionAxisError
        {
            get { return _trunnionAxisErrorVal; }
            set { _trunnionAxisErrorVal = value; }
        }


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal{get{return false;}}

        public override byte Func_Id{get{return CommandId; }}

        public override string Func_Name{get{return "SetTrunnionAxisError"; }}

        public override byte Func_InterfaceId{get{return 14; }}


        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }


        #endregion


        #endregion EOF FOR FUNC ID


        #region STREAMING METHODS

        /// <summary>
        /// Serialize the Object to BinaryStream
        /// </summary>
        /// <param name="writer">The Binary Writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // With a single field there is no ordering to keep, so the body is just the TD64
                // encoding.
                this._trunnionAxisErrorVal.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                throw;
            }

        }


        #region DECODE SEQUENCE

        /// <summary>
        /// Initialize the Object based on Binary Stream
        /// </summary>
        /// <param name="reader">Reader Stream</param>
        /// <param name="count">Number of bytes</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads exactly one TD64, the same layout GetTrunnionAxisErrorResponse uses.
                Globals.UnPack(reader, out _trunnionAxisErrorVal);


                // Marked Complete only after the value has been unpacked.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }

        }

        #endregion

        #endregion

    }

    /// <summary>
    /// Response to command 72 with an empty body.
    /// </summary>
    [ResponseAttribute()]
    internal class SetTrunnionAxisErrorResponse : DeviceResponse<SetTrunnionAxisErrorResponse>
    {
        #region START OF HEADER FILE FOR RESPONSE SETTRUNNIONAXISERROR


        public const byte CommandId = 72;


        public SetTrunnionAxisErrorResponse() {

        }

        #region PROPERTIES


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }

        public override byte Func_Id { get { return CommandId; } }

        public override string Func_Name { get { return "SetTrunnionAxisError"; } }

        public override byte Func_InterfaceId { get { return 14; } }


        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }


        #endregion


        #endregion EOF FOR FUNC ID


        #region STREAMING METHODS

        /// <summary>
        /// Serialize the Object to BinaryStream
        /// </summary>
        /// <param name="writer">The Binary Writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }


        #region DECODE SEQUENCE

        /// <summary>
        /// Initialize the Object based on Binary Stream
        /// </summary>
        /// <param name="reader">Reader Stream</param>
        /// <param name="count">Number of bytes</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // No payload to decode, so the instance is marked Complete at once.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }

        }

        #endregion

        #endregion

    }

    /// <summary>
    /// Request for command 73 with an empty body; its result arrives in
    /// GetTrunnionAxisErrorResponse as one TD64.
    /// </summary>
    [RequestAttribute()]
    internal class GetTrunnionAxisErrorRequest : DeviceRequest<GetTrunnionAxisErrorRequest>
    {
        #region START OF HEADER FILE FOR REQUEST GETTRUNNIONAXISERROR


        public const byte CommandId = 73;


        public GetTrunnionAxisErrorRequest()

        {

        }


        #region PROPERTIES


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal{get{return false;}}

        public override byte Func_Id{get{return CommandId; }}

        public override string Func_Name{get{return "GetTrunnionAxisError"; }}

        public override byte Func_InterfaceId{get{return 14; }}


        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }


        #endregion


        #endregion EOF FOR FUNC ID


        #region STREAMING METHODS

        /// <summary>
        /// Serialize the Object to BinaryStream
        /// </summary>
        /// <param name="writer">The Binary Writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }


        #region DECODE SEQUENCE

        /// <summary>
        /// Initialize the Object based on Binary Stream
        /// </summary>
        /// <param name="reader">Reader Stream</param>
        /// <param name="count">Number of bytes</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Nothing is read, since the request carries no fields.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }

        }

        #endregion

        #endregion

    }

    /// <summary>
    /// Response to command 73; its body has the same single TD64 layout as
    /// SetTrunnionAxisErrorRequest.
    /// </summary>
    [ResponseAttribute()]
    internal class GetTrunnionAxisErrorResponse : DeviceResponse<GetTrunnionAxisErrorResponse>
    {
        #region START OF HEADER FILE FOR RESPONSE GETTRUNNIONAXISERROR


        public const byte CommandId = 73;


        private TD64 _trunnionAxisErrorVal;


        public GetTrunnionAxisErrorResponse() {
            // Ensures TrunnionAxisError has a value before parsing overwrites it.
            _trunnionAxisErrorVal = new TD64();

        }


        public GetTrunnionAxisErrorResponse(TD64 trunnionAxisError)
        {
            this._trunnionAxisErrorVal = trunnionAxisError;

        }


        #region PROPERTIES


        public TD64 TrunnionAxisError
        {
            get { return _trunnionAxisErrorVal; }
            set { _trunnionAxisErrorVal = value; }
        }


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }

        public override byte Func_Id { get { return CommandId; } }

        public override string Func_Name { get { return "GetTrunnionAxisError"; } }

        public override byte Func_InterfaceId { get { return 14; } }


        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }


        #endregion


        #endregion EOF FOR FUNC ID


        #region STREAMING METHODS

        /// <summary>
        /// Serialize the Object to BinaryStream
        /// </summary>
        /// <param name="writer">The Binary Writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Writes the one TD64 value, matching what ParseBinaryStream reads.
                this._trunnionAxisErrorVal.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                throw;
            }

        }


        #region DECODE SEQUENCE

        /// <summary>
        /// Initialize the Object based on Binary Stream
        /// </summary>
        /// <param name="reader">Reader Stream</param>
        /// <param name="count">Number of bytes</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Overwrites the default TD64 set by the constructor with the value read from the
                // stream.
                Globals.UnPack(reader, out _trunnionAxisErrorVal);


                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }

        }

        #endregion

        #endregion

    }

    /// <summary>
    /// Variable 3585 holding one TD64, with equality decided by that one value.
    /// </summary>
    [VariableAttribute()]
    internal class PrismAngleVariable : VariableType
    {
        #region TYPE HEADER DECLARATIONS


        /// <summary>
        /// Variable_Id returns this constant; variables are identified by this ushort id instead of
        /// a byte command id.
        /// </summary>
        public const ushort VariableId = 3585;


        private TD64 _prismAngleVal;


        public PrismAngleVariable() {

            // The default instance starts with this constant instead of TD64's parameterless
            // default; parsing or the setter replaces it.
            _prismAngleVal = new TD64(0.645770);

        }
        /// <summary>
        /// Stores the given value unchanged, replacing the default constant.
        /// </summary>
        public PrismAngleVariable(TD64 prismAngle)
        {

            this._prismAngleVal = prismAngle;

        }


        #region PROPERTIES


        public TD64 PrismAngle
        {
            get { return _prismAngleVal; }
            set { _prismAngleVal = value; }

        }


        public override ushort Variable_Id { get { return VariableId; } }

        /// <summary>
        /// Both variable classes here return category 1; its meaning is defined by the code that
        /// reads it.
        /// </summary>
        public override ushort Category { get { return 1; } }

        public override byte Func_InterfaceId { get { return 14; } }


        #endregion


        #region OPERATORS

        /// <summary>
        /// Every instance hashes to 0, which stays consistent with Equals whatever the field
        /// values, because equal objects must share a hash code.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Compares exact runtime types: any other type, including a subclass, is handed to
        /// base.Equals instead of being compared field by field.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            else if (!(obj.GetType() == typeof(PrismAngleVariable)))
                return base.Equals(obj);
            else
            {
                var other = (PrismAngleVariable)obj;

                // Equality rests entirely on TD64.Equals for the one stored value.
                if (!(this._prismAngleVal.Equals(other._prismAngleVal)))
                    return false;


                return true;
            }
        }

        /// <summary>
        /// Casting to object avoids calling this operator again; if either side is null,
        /// Object.Equals returns true only when both are null, so null equals null but never an
        /// instance.
        /// </summary>
        public static bool operator ==(PrismAngleVariable left, PrismAngleVariable right)
        {
            if ((object)left == null || ((object)right) == null)
                return Object.Equals(left, right);
            return left.Equals(right);
        }

        public static bool operator !=(PrismAngleVariable left, PrismAngleVariable right)
        {
            // Defined through == so the two operators cannot disagree.
            return !(left == right);
        }

        #endregion


        #endregion

        #region STREAMING METHODS

        /// <summary>
        /// Serialize the Object to BinaryStream
        /// </summary>
        /// <param name="writer">The Binary Writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The variable's body is just the TD64 encoding of its value.
                this._prismAngleVal.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                throw;
            }

        }


        #region DECODE SEQUENCE

        /// <summary>
        /// Initialize the Object based on Binary Stream
        /// </summary>
        /// <param name="reader">Reader Stream</param>
        /// <param name="count">Number of bytes</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads one TD64 back, replacing the default constant or any value set earlier.
                Globals.UnPack(reader, out _prismAngleVal);


                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                // The Failed status is recorded before the exception leaves, as in the message
                // classes.
                throw;
            }

        }

        #endregion

        #endregion

    }

    /// <summary>
    /// Variable 3586 holding eight AngleSet facets, serialized back to back from Facet1 to Facet8
    /// and compared on all eight.
    /// </summary>
    [VariableAttribute()]
    internal class TargetFacetsVariable : VariableType
    {
        #region START OF HEADER FILE FOR TYPE SXPRISMTARGET2


        /// <summary>
        /// Follows directly after PrismAngleVariable's id and shares its category and interface id.
        /// </summary>
        public const ushort VariableId = 3586;


        /// <summary>
        /// The eight facet fields form a fixed-size record; both streaming methods rely on their
        /// order, Facet1 first.
        /// </summary>
        private AngleSet _facet1Val;

        private AngleSet _facet2Val;

        private AngleSet _facet3Val;

        private AngleSet _facet4Val;

        private AngleSet _facet5Val;

        private AngleSet _facet6Val;

        private AngleSet _facet7Val;

        private AngleSet _facet8Val;


        /// <summary>
        /// Creates an AngleSet for every facet, so all eight can be written and compared before any
        /// parse.
        /// </summary>
        public TargetFacetsVariable() {
            _facet1Val = new AngleSet();

            _facet2Val = new AngleSet();

            _facet3Val = new AngleSet();

            _facet4Val = new AngleSet();

            _facet5Val = new AngleSet();

            _facet6Val = new AngleSet();

            _facet7Val = new AngleSet();

            _facet8Val = new AngleSet();

        }


        /// <summary>
        /// Arguments map by position to Facet1 through Facet8; passing two in the wrong order swaps
        /// those facets in the binary body.
        /// </summary>
        public TargetFacetsVariable(AngleSet facet1, AngleSet facet2, AngleSet facet3, AngleSet facet4, AngleSet facet5, AngleSet facet6, AngleSet facet7, AngleSet facet8)
        {
            this._facet1Val = facet1;

            this._facet2Val = facet2;

            this._facet3Val = facet3;

            this._facet4Val = facet4;

            this._facet5Val = facet5;

            this._facet6Val = facet6;

            this._facet7Val = facet7;

            this._facet8Val = facet8;

        }


        #region PROPERTIES


        public AngleSet Facet1
        {
            // Each facet property reads and writes its own field directly; no facet depends on
            // another.
            get { return _facet1Val; }
            set { _facet1Val = value; }
        }


        public AngleSet Facet2
        {
            get { return _facet2Val; }
            set { _facet2Val = value; }
        }


        public AngleSet Facet3
        {
            get { return _facet3Val; }
            set { _facet3Val = value; }
        }


        public AngleSet Facet4
        {
            get { return _facet4Val; }
            set { _facet4Val = value; }
        }


        public AngleSet Facet5
        {
            get { return _facet5Val; }
            set { _facet5Val = value; }
        }


        public AngleSet Facet6
        {
            get { return _facet6Val; }
            set { _facet6Val = value; }
        }


        public AngleSet Facet7
        {
            get { return _facet7Val; }
            set { _facet7Val = value; }
        }


        public AngleSet Facet8
        {
            get { return _facet8Val; }
            set { _facet8Val = value; }

        }


        public override ushort Variable_Id { get { return VariableId; } }

        public override ushort Category { get { return 1; } }

        public override byte Func_InterfaceId { get { return 14; } }


        #endregion EOF FOR TYPE PROPERTIES

        #region Operators

        public override int GetHashCode()
        {
            // Constant hash as in PrismAngleVariable, so it cannot disagree with the eight-field
            // Equals.
            return 0;
        }

        /// <summary>
        /// Same exact-type test as PrismAngleVariable: another type, including a subclass, goes to
        /// base.Equals.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            else if (!(obj.GetType() == typeof(TargetFacetsVariable)))
                return base.Equals(obj);
            else
            {
                var other = (TargetFacetsVariable)obj;

                // Checks run from facet 1 to facet 8 and stop at the first mismatch; two instances
                // that differ only in Facet8 pass seven checks and return false on the eighth.
                if (!(this._facet1Val.Equals(other._facet1Val)))
                    return false;

                if (!(this._facet2Val.Equals(other._facet2Val)))
                    return false;

                if (!(this._facet3Val.Equals(other._facet3Val)))
                    return false;

                if (!(this._facet4Val.Equals(other._facet4Val)))
                    return false;

                if (!(this._facet5Val.Equals(other._facet5Val)))
                    return false;

                if (!(this._facet6Val.Equals(other._facet6Val)))
                    return false;

                if (!(this._facet7Val.Equals(other._facet7Val)))
                    return false;

                if (!(this._facet8Val.Equals(other._facet8Val)))
                    return false;


                return true;
            }
        }

        public static bool operator ==(TargetFacetsVariable left, TargetFacetsVariable right)
        {
            // If exactly one side is null the result is false, and if both are null it is true;
            // otherwise the eight-field Equals decides.
            if ((object)left == null || ((object)right) == null)
                return Object.Equals(left, right);
            return left.Equals(right);
        }

        public static bool operator !=(TargetFacetsVariable left, TargetFacetsVariable right)
        {
            return !(left == right);
        }

        #endregion EOF FOR TYPE OPERATORS


        #endregion


        #region STREAMING METHODS

        /// <summary>
        /// Serialize the Object to BinaryStream
        /// </summary>
        /// <param name="writer">The Binary Writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Facets are written in ascending order with no count or separator between them,
                // so a reader must know there are exactly eight.
                this._facet1Val.ToBinaryStream(writer);

                this._facet2Val.ToBinaryStream(writer);

                this._facet3Val.ToBinaryStream(writer);

                this._facet4Val.ToBinaryStream(writer);

                this._facet5Val.ToBinaryStream(writer);

                this._facet6Val.ToBinaryStream(writer);

                this._facet7Val.ToBinaryStream(writer);

                this._facet8Val.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                throw;
            }

        }


        #region DECODE SEQUENCE

        /// <summary>
        /// Initialize the Object based on Binary Stream
        /// </summary>
        /// <param name="reader">Reader Stream</param>
        /// <param name="count">Number of bytes</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Unpacked in the same ascending order that ToBinaryStream writes them.
                Globals.UnPack(reader, out _facet1Val);

                Globals.UnPack(reader, out _facet2Val);

                Globals.UnPack(reader, out _facet3Val);

                Globals.UnPack(reader, out _facet4Val);

                Globals.UnPack(reader, out _facet5Val);

                Globals.UnPack(reader, out _facet6Val);

                Globals.UnPack(reader, out _facet7Val);

                Globals.UnPack(reader, out _facet8Val);


                // Reached only after all eight facets unpack; if the fifth fails, facets 1 to 4
                // already hold new data, facets 6 to 8 keep their earlier values, and Parsed
                // becomes Failed.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marking Failed before rethrowing leaves the status readable on this object after
                // a partial parse.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }

        }

        #endregion

        #endregion

    }
}
