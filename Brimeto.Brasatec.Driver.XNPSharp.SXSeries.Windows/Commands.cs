/*
 * Defines request and response message pairs on interface 51 for function ids 5 to 8, plus a
 * standalone response for id 4. Each class describes itself through overrides of IsInternal,
 * Func_Id, Func_Name, Func_InterfaceId and DefaultTimeOut, and moves its fields to and from a
 * binary stream. In every request, ToBinaryStream writes the fields in a fixed order and
 * ParseBinaryStream reads them back in that same order, then sets Parsed to Complete, or to Failed
 * before rethrowing. The id 5 to 8 responses carry no payload, while RunStabilityTestResponse
 * writes five counters.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;

namespace DeviceMessages
{
    /// <summary>
    /// Response for function id 4, with no parse override among its members; the order of the five
    /// writes in ToBinaryStream is the whole payload layout.
    /// </summary>
    [Response]
    internal class RunStabilityTestResponse : DeviceResponse<RunStabilityTestResponse>
    {
        public const byte RunStabilityTestId = 4;

        private TU32 m_FailedSetups;
        private TU32 m_FailedAsserts;
        private TU32 m_FailedTeardowns;
        private TU32 m_FailedTestSteps;
        private TU32 m_IterationsRun;


        /// <summary>
        /// Every counter starts as a zero TU32, so serializing a freshly made instance writes five
        /// zero values instead of dereferencing a null field.
        /// </summary>
        public RunStabilityTestResponse()
            : base()

        {
            m_FailedSetups = new TU32(0);
            m_FailedAsserts = new TU32(0);
            m_FailedTeardowns = new TU32(0);
            m_FailedTestSteps = new TU32(0);
            m_IterationsRun = new TU32(0);

        }

        /// <summary>
        /// The arguments are stored as given without checks; a null one makes ToBinaryStream throw
        /// when it reaches that field.
        /// </summary>
        public RunStabilityTestResponse(TU32 failedSetups, TU32 failedAsserts, TU32 failedTeardowns,
            TU32 failedTestSteps, TU32 iterationsRun)
            : base()

        {
            m_FailedSetups = failedSetups;
            m_FailedAsserts = failedAsserts;
            m_FailedTeardowns = failedTeardowns;
            m_FailedTestSteps = failedTestSteps;
            m_IterationsRun = iterationsRun;

        }




        /// <summary>
        /// IsInternal returns false in every class here; the attribute records false as the
        /// property's default value for component-model consumers.
        /// </summary>
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }


        public override byte Func_Id { get { return RunStabilityTestId; } }

        public override string Func_Name { get { return "RunStabilityTest"; } }

        /// <summary>
        /// Each request and its response repeat the same Func_Id, Func_Name and interface value, so
        /// changing one side of a pair means changing the other to match.
        /// </summary>
        public override byte Func_InterfaceId { get { return 51; } }

        /// <summary>
        /// This timeout of 120 is far above the 2 or 0 used elsewhere in the file; its unit is not
        /// stated here.
        /// </summary>
        public override TU16 DefaultTimeOut { get { return 120; } }


        /// <summary>
        /// Writes FailedSetups, FailedAsserts, FailedTeardowns, FailedTestSteps and then
        /// IterationsRun, so any reader must take the five values in exactly this sequence.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {

                this.m_FailedSetups.ToBinaryStream(writer);

                this.m_FailedAsserts.ToBinaryStream(writer);

                this.m_FailedTeardowns.ToBinaryStream(writer);

                this.m_FailedTestSteps.ToBinaryStream(writer);

                this.m_IterationsRun.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                // The exception is rethrown unchanged; unlike the parse methods, no Parsed status
                // is recorded on this path.
                throw;
            }

        }

        /// <summary>
        /// The setters accept any TU32, including null, which only shows up later as an exception
        /// during serialization.
        /// </summary>
        public TU32 FailedSetups { get { return m_FailedSetups; } set { m_FailedSetups = value; } }
        public TU32 FailedAsserts { get { return m_FailedAsserts; } set { m_FailedAsserts = value; } }
        public TU32 FailedTeardowns { get { return m_FailedTeardowns; } set { m_FailedTeardowns = value; } }
        public TU32 FailedTestSteps { get { return m_FailedTestSteps; } set { m_FailedTestSteps = value; } }
        public TU32 IterationsRun { get { return m_IterationsRun; } set { m_IterationsRun = value; } }

    }


    /// <summary>
    /// Request for function id 5, whose whole payload is one boolean exposed as IgnoreCapabilities.
    /// </summary>
    [Request]
    internal class SetIgnoreCapabilitiesRequest : DeviceRequest<SetIgnoreCapabilitiesRequest>
    {


        public const byte SetIgnoreCapabilitiesId = 5;

        private TBool _enable;


        public SetIgnoreCapabilitiesRequest()
            : base()
        {
            // A default instance sends false unless IgnoreCapabilities is set before
            // serialization.
            _enable = new TBool(false);
        }


        public SetIgnoreCapabilitiesRequest(TBool enable)
            : base()
        {
            _enable = enable;

        }

        public TBool IgnoreCapabilities { get { return _enable; } set { _enable = value; } }


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }


        public override byte Func_Id { get { return SetIgnoreCapabilitiesId; } }

        public override string Func_Name { get { return "SetIgnoreCapabilities"; } }

        public override byte Func_InterfaceId { get { return 51; } }

        /// <summary>
        /// Both sides of the id 5 pair use a default timeout of 2.
        /// </summary>
        public override TU16 DefaultTimeOut { get { return 2; } }


        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {

                // The payload is just the TBool's own encoding.
                _enable.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                throw;
            }

        }

        /// <summary>
        /// UnPack fills _enable through its out parameter. Parsed becomes Complete only after that
        /// read returns, and any exception sets Failed first, then propagates, so callers see both
        /// the status and the error.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {

                Globals.UnPack<TBool>(reader, out _enable);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
    }


    /// <summary>
    /// Response for id 5 with an empty payload; it only acknowledges the request through its ids.
    /// </summary>
    [Response]
    internal class SetIgnoreCapabilitiesResponse : DeviceResponse<SetIgnoreCapabilitiesResponse>
    {
        public const byte SetIgnoreCapabilitiesId = 5;

        public SetIgnoreCapabilitiesResponse()

            : base()
        {
        }


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }


        public override byte Func_Id { get { return SetIgnoreCapabilitiesId; } }

        public override string Func_Name { get { return "SetIgnoreCapabilities"; } }

        public override byte Func_InterfaceId { get { return 51; } }

        public override TU16 DefaultTimeOut { get { return 2; } }


        /// <summary>
        /// The empty body writes zero bytes, which matches the parse method consuming none.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {


        }

        /// <summary>
        /// No bytes are taken from reader, so Parsed is set to Complete whatever the stream
        /// contains.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {


                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
    }


    /// <summary>
    /// Request for function id 6, carrying a sensor, a precision mode and an RgbGain.
    /// </summary>
    [Request]
    internal class SetWhiteBalanceSettingRequest : DeviceRequest<SetWhiteBalanceSettingRequest>
    {


        public const byte SetWhiteBalanceSettingId = 6;

        private Sensor _cameraId;
        private Precision _whiteBalanceMode;
        private RgbGain _whiteBalanceGain;


        /// <summary>
        /// The defaults are Sensor.None, Precision.Coarse and a new RgbGain, so the gain field is
        /// non-null when ToBinaryStream calls into it.
        /// </summary>
        public SetWhiteBalanceSettingRequest()
            : base()
        {
            _cameraId = Sensor.None;
            _whiteBalanceMode = Precision.Coarse;
            _whiteBalanceGain = new RgbGain();
        }


        /// <summary>
        /// whiteBalanceGain is stored as given; a null value makes ToBinaryStream throw on its
        /// third write.
        /// </summary>
        public SetWhiteBalanceSettingRequest(Sensor cameraId, Precision whiteBalanceMode, RgbGain whiteBalanceGain)
            : base()
        {
            _cameraId = cameraId;
            _whiteBalanceMode = whiteBalanceMode;
            _whiteBalanceGain = whiteBalanceGain;

        }

        public Sensor CameraId { get { return _cameraId; } set { _cameraId = value; } }
        public Precision WhiteBalanceMode { get { return _whiteBalanceMode; } set { _whiteBalanceMode = value; } }
        public RgbGain WhiteBalanceGain { get { return _whiteBalanceGain; } set { _whiteBalanceGain = value; } }


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }


        public override byte Func_Id { get { return SetWhiteBalanceSettingId; } }

        public override string Func_Name { get { return "SetWhiteBalanceSetting"; } }

        public override byte Func_InterfaceId { get { return 51; } }

        /// <summary>
        /// A default timeout of 0 is used for every message with ids 6 to 8; how zero is treated is
        /// left to the caller.
        /// </summary>
        public override TU16 DefaultTimeOut { get { return 0; } }


        /// <summary>
        /// The two enums go through WriteEnum first, camera then mode, and the gain then serializes
        /// itself last.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {

                CalrivoSerializeRoot.WriteEnum<Sensor>(this._cameraId, writer);

                CalrivoSerializeRoot.WriteEnum<Precision>(this._whiteBalanceMode, writer);

                this._whiteBalanceGain.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                throw;
            }

        }

        /// <summary>
        /// Reads mirror the writes: camera, mode, then gain. ReadEnum's result is cast back to each
        /// enum type. If the writer put the mode first, this parser would load the mode's encoding
        /// into _cameraId, so both methods must change together.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {

                this._cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);

                this._whiteBalanceMode = (Precision)CalrivoSerializeRoot.ReadEnum<Precision>(reader);

                Globals.UnPack<RgbGain>(reader, out _whiteBalanceGain);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
    }


    /// <summary>
    /// Response for id 6 with no payload; serialize and parse touch no bytes.
    /// </summary>
    [Response]
    internal class SetWhiteBalanceSettingResponse : DeviceResponse<SetWhiteBalanceSettingResponse>
    {
        public const byte SetWhiteBalanceSettingId = 6;

        public SetWhiteBalanceSettingResponse()

            : base()
        {
        }


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }


        public override byte Func_Id { get { return SetWhiteBalanceSettingId; } }

        public override string Func_Name { get { return "SetWhiteBalanceSetting"; } }

        public override byte Func_InterfaceId { get { return 51; } }

        public override TU16 DefaultTimeOut { get { return 0; } }


        public override void ToBinaryStream(BinaryWriter writer)
        {


        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {


                // Completes without reading, the same as the other empty responses.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
    }


    /// <summary>
    /// Request for function id 7, carrying an enable flag, a signed saturation value and a sensor.
    /// Unlike the id 6 request, the sensor comes last on the wire here.
    /// </summary>
    [Request]
    internal class SetSaturationSettingRequest : DeviceRequest<SetSaturationSettingRequest>
    {


        public const byte SetSaturationSettingId = 7;

        private TBool _enable;
        private TS32 _saturation;
        private Sensor _cameraId;


        /// <summary>
        /// By default the setting is enabled with saturation 1 and Sensor.None.
        /// </summary>
        public SetSaturationSettingRequest()
            : base()
        {
            _enable = new TBool(true);
            _saturation = new TS32(1);
            _cameraId = Sensor.None;
        }


        public SetSaturationSettingRequest(TBool enable, TS32 saturation, Sensor cameraId)
            : base()
        {
            _enable = enable;
            _saturation = saturation;
            _cameraId = cameraId;

        }

        public TBool Enable { get { return _enable; } set { _enable = value; } }
        public TS32 Saturation { get { return _saturation; } set { _saturation = value; } }
        public Sensor CameraId { get { return _cameraId; } set { _cameraId = value; } }


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }


        public override byte Func_Id { get { return SetSaturationSettingId; } }

        public override string Func_Name { get { return "SetSaturationSetting"; } }

        public override byte Func_InterfaceId { get { return 51; } }

        public override TU16 DefaultTimeOut { get { return 0; } }


        /// <summary>
        /// The order is flag, then saturation, then the sensor enum; ParseBinaryStream depends on
        /// this exact sequence.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {

                _enable.ToBinaryStream(writer);

                _saturation.ToBinaryStream(writer);

                CalrivoSerializeRoot.WriteEnum<Sensor>(this._cameraId, writer);

            }
            catch (Exception)
            {
                throw;
            }

        }

        /// <summary>
        /// Each UnPack replaces its field through an out parameter, and the sensor enum is read
        /// last to match the writer. A failure at any step leaves the fields read before it already
        /// overwritten and Parsed set to Failed.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {

                Globals.UnPack<TBool>(reader, out _enable);

                Globals.UnPack<TS32>(reader, out _saturation);

                this._cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
    }


    /// <summary>
    /// Response for id 7; like the other setting responses it carries no payload.
    /// </summary>
    [Response]
    internal class SetSaturationSettingResponse : DeviceResponse<SetSaturationSettingResponse>
    {
        public const byte SetSaturationSettingId = 7;

        public SetSaturationSettingResponse()

            : base()
        {
        }


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }


        public override byte Func_Id { get { return SetSaturationSettingId; } }

        public override string Func_Name { get { return "SetSaturationSetting"; } }

        public override byte Func_InterfaceId { get { return 51; } }

        public override TU16 DefaultTimeOut { get { return 0; } }


        public override void ToBinaryStream(BinaryWriter writer)
        {


        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {


                // No fields exist to read, so the status goes straight to Complete.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
    }


    /// <summary>
    /// Request for function id 8, carrying a sensor and a Switch value for rotation.
    /// </summary>
    [Request]
    internal class SetImageRotationRequest : DeviceRequest<SetImageRotationRequest>
    {


        public const byte SetImageRotationId = 8;

        private Sensor _cameraId;
        private Switch _rotation;


        public SetImageRotationRequest()
            : base()
        {
            // A default instance targets Sensor.None with rotation Off.
            _cameraId = Sensor.None;
            _rotation = Switch.Off;
        }


        public SetImageRotationRequest(Sensor cameraId, Switch rotation)
            : base()
        {
            _cameraId = cameraId;
            _rotation = rotation;

        }

        public Sensor CameraId { get { return _cameraId; } set { _cameraId = value; } }
        public Switch Rotation { get { return _rotation; } set { _rotation = value; } }


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }


        public override byte Func_Id { get { return SetImageRotationId; } }

        public override string Func_Name { get { return "SetImageRotation"; } }

        public override byte Func_InterfaceId { get { return 51; } }

        public override TU16 DefaultTimeOut { get { return 0; } }


        /// <summary>
        /// Two enums are written, camera first and then rotation; together they are the whole
        /// payload.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {

                CalrivoSerializeRoot.WriteEnum<Sensor>(this._cameraId, writer);

                CalrivoSerializeRoot.WriteEnum<Switch>(this._rotation, writer);

            }
            catch (Exception)
            {
                throw;
            }

        }

        /// <summary>
        /// Reads the camera and then the rotation, in the writer's order, casting each ReadEnum
        /// result back to its enum.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {

                this._cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);

                this._rotation = (Switch)CalrivoSerializeRoot.ReadEnum<Switch>(reader);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
    }


    /// <summary>
    /// Response for id 8, the last pair in the file, with an empty payload.
    /// </summary>
    [Response]
    internal class SetImageRotationResponse : DeviceResponse<SetImageRotationResponse>
    {
        public const byte SetImageRotationId = 8;

        public SetImageRotationResponse()

            : base()
        {
        }


        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal { get { return false; } }


        public override byte Func_Id { get { return SetImageRotationId; } }

        public override string Func_Name { get { return "SetImageRotation"; } }

        public override byte Func_InterfaceId { get { return 51; } }

        public override TU16 DefaultTimeOut { get { return 0; } }


        /// <summary>
        /// Writes nothing, consistent with a parse that consumes nothing.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {


        }

        /// <summary>
        /// Marks the message Complete without touching reader, and sets Failed and rethrows if that
        /// assignment itself throws.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {


                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
    }

}
