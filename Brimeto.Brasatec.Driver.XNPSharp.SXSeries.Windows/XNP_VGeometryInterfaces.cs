using System;
using System.IO;
using System.Linq;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Camera setting structure used to set or get the camera settings
    /// </summary>
    /// [Variable]
	[Variable()]
    internal class CameraSettingsVariable : VariableType
    {
        private GainWithSaturation m_teleCameraSettings;
        private GainWithSaturation m_measCameraSettings;
        private GainWithSaturation m_overCameraSettings;
        private GainWithSaturation m_panoCameraSettings;
        private GainWithSaturation m_plumCameraSettings;
		/// <summary>
		/// The identifiers of the variables in this file run consecutively from 0x1b36 to 0x1b3d.
		/// The decimal value is given beside each hex constant.
		/// </summary>
		public const ushort CameraSettingsVariableId = 0x1b36; //6966

        /// <summary>
        /// Initializes a new instance of the <see cref="CameraSettingsVariable"/> class.
        /// </summary>
        public CameraSettingsVariable()
        {
            // Each camera starts with its own default instance, so a default-constructed variable
            // can be written without a null field.
            m_teleCameraSettings = new GainWithSaturation();
            m_measCameraSettings = new GainWithSaturation();
            m_overCameraSettings = new GainWithSaturation();
            m_panoCameraSettings = new GainWithSaturation();
            m_plumCameraSettings = new GainWithSaturation();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="CameraSettingsVariable"/> class.
        /// </summary>
        /// <param name="teleCameraSettings">The tele camera settings.</param>
        /// <param name="measCameraSettings">The meas camera settings.</param>
        /// <param name="overCameraSettings">The over camera settings.</param>
        /// <param name="panoCameraSettings">The pano camera settings.</param>
        /// <param name="plumCameraSettings">The plum camera settings.</param>
        public CameraSettingsVariable(GainWithSaturation teleCameraSettings,
                                      GainWithSaturation measCameraSettings,
                                      GainWithSaturation overCameraSettings, 
                                      GainWithSaturation panoCameraSettings, 
                                      GainWithSaturation plumCameraSettings)
        {
            // The fields are assigned in a different order than the parameters, which has no
            // effect. Each parameter still lands in the field of the same name, and the references
            // are stored as given, including null.
            m_teleCameraSettings = teleCameraSettings;
            m_panoCameraSettings = panoCameraSettings;
            m_overCameraSettings = overCameraSettings;
            m_measCameraSettings = measCameraSettings;
            m_plumCameraSettings = plumCameraSettings;
        }

        /// <summary>
        /// Gets or sets the tele camera settings.
        /// </summary>
        /// <value>
        /// The tele camera settings.
        /// </value>
		public GainWithSaturation TeleCamera
        {
            get { return m_teleCameraSettings; }
            set { m_teleCameraSettings = value; }
        }

        /// <summary>
        /// Gets or sets the meas camera settings.
        /// </summary>
        /// <value>
        /// The meas camera settings.
        /// </value>
        public GainWithSaturation MeasCamera
        {
            get { return m_measCameraSettings; }
            set { m_measCameraSettings = value; }
        }

        /// <summary>
        /// Gets or sets the over camera settings.
        /// </summary>
        /// <value>
        /// The over camera settings.
        /// </value>
        public GainWithSaturation OverCamera
        {
            get { return m_overCameraSettings; }
            set { m_overCameraSettings = value; }
        }

        /// <summary>
        /// Gets or sets the pano camera settings.
        /// </summary>
        /// <value>
        /// The pano camera settings.
        /// </value>
        public GainWithSaturation PanoCamera
        {
            get { return m_panoCameraSettings; }
            set { m_panoCameraSettings = value; }
        }

        /// <summary>
        /// Gets or sets the plum camera settings.
        /// </summary>
        /// <value>
        /// The plum camera settings.
        /// </value>
        public GainWithSaturation PlumCamera
        {
            get { return m_plumCameraSettings; }
            set { m_plumCameraSettings = value; }
        }

        /// <summary>
        /// Gets the variable identifier.
        /// </summary>
        /// <value>
        /// The variable identifier.
        /// </value>
        public override ushort Variable_Id
        {
			get { return CameraSettingsVariableId; } 
        }

        /// <summary>
        /// Gets the category.
        /// </summary>
        /// <value>
        /// The category.
        /// </value>
        public override ushort Category { get { return 0x0040; } }

        /// <summary>
        /// All variables in this file report interface id 27.
        /// </summary>
        public override byte Func_InterfaceId
        {
			get { return 27; }
        }

        /// <summary>
        /// Every instance hashes to 0, so objects that are equal under Equals always share a hash
        /// code even though the setters let their fields change after they are placed in a hashed
        /// collection. Such collections therefore fall back to comparing every entry with Equals.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Indicates whether the specified object is equal to the current object by comparing the fields.
        /// </summary>
        /// <param name="obj">Object to compare with the current instance.</param>
        /// <returns>
        /// true if the specified object and the current object are equal; otherwise, false.
        /// </returns>
        public override bool Equals(object obj)
        {
            // Uses the static object.Equals, so a null argument returns false without calling this
            // override again.
            if (Equals(obj, null)) return false;
            // An object of any other runtime type, including a subclass, is passed to the base
            // comparison instead of being rejected here.
            if (obj.GetType() != typeof(CameraSettingsVariable)) return base.Equals(obj);
            CameraSettingsVariable p = (CameraSettingsVariable)obj;
            // Compares the five cameras in the same order they are written and stops at the first
            // mismatch. A null field on this instance throws here instead of returning false.
            if (!m_teleCameraSettings.Equals(p.m_teleCameraSettings)) return false;
            if (!m_measCameraSettings.Equals(p.m_measCameraSettings)) return false;
            if (!m_overCameraSettings.Equals(p.m_overCameraSettings)) return false;
            if (!m_panoCameraSettings.Equals(p.m_panoCameraSettings)) return false;
            if (!m_plumCameraSettings.Equals(p.m_plumCameraSettings)) return false;
            return true;
        }

        /// <summary>
        /// Returns true when both are null or the same instance, false when only one is null, and
        /// otherwise defers to Equals, so comparing against null never throws.
        /// </summary>
        public static bool operator ==(CameraSettingsVariable a, CameraSettingsVariable b)
        {
            // If both are null, or both are same instance, return true.
            if (Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // Return true if the fields match:
            return a.Equals(b);
        }

        public static bool operator !=(CameraSettingsVariable a, CameraSettingsVariable b)
        {
            return !(a == b);
        }
        /// <summary>
        /// Writes Object into BinaryWriter.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The device reads the five blocks by position, so the order tele, meas, over, pano,
            // plum must match the order the protocol expects. Swapping two lines would silently
            // exchange two cameras' settings.
            try
            {
                m_teleCameraSettings.ToBinaryStream(writer);
                m_measCameraSettings.ToBinaryStream(writer);
                m_overCameraSettings.ToBinaryStream(writer);
                m_panoCameraSettings.ToBinaryStream(writer);
                m_plumCameraSettings.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Should never fail
                throw;
            }
        }
    }

    /// <summary>
    /// Maintains the extrinsic properties of the cameras
    /// </summary>
    /// [Variable]
	[Variable()]
    internal class ExtrinsicCamPropertiesVariable : VariableType
    {
        /// <summary>
        /// Holds the extrinsic calibration for each camera as one array that is written and read as
        /// a single unit.
        /// </summary>
        private TArray<CameraCalibration2> m_extrinsicCamProperties;
		public const ushort ExtrinsicCamPropertiesVariableId = 0x1b37; //6967

        /// <summary>
        /// Initializes a new instance of the <see cref="ExtrinsicCamPropertiesVariable"/> class.
        /// </summary>
        public ExtrinsicCamPropertiesVariable()
        {
            m_extrinsicCamProperties = new TArray<CameraCalibration2>();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExtrinsicCamPropertiesVariable"/> class.
        /// </summary>
        /// <param name="extrinsicCamProperties">The extrinsic camera properties.</param>
        public ExtrinsicCamPropertiesVariable(TArray<CameraCalibration2> extrinsicCamProperties)
        {
            m_extrinsicCamProperties = extrinsicCamProperties;
        }

        /// <summary>
        /// Gets or sets the extrinsic camera properties.
        /// </summary>
        /// <value>
        /// The extrinsic camera properties.
        /// </value>
		public CameraCalibration2[] CamProperties
        {
            // The getter converts the stored TArray to a plain array on every read, and the setter
            // converts the array back. Whether changing elements of the returned array alters the
            // stored values depends on that conversion.
            get { return (CameraCalibration2[])m_extrinsicCamProperties; }
            set { m_extrinsicCamProperties = (TArray<CameraCalibration2>)value; }
        }

        /// <summary>
        /// Gets the variable identifier.
        /// </summary>
        /// <value>
        /// The variable identifier.
        /// </value>
        public override ushort Variable_Id
        {
			get { return ExtrinsicCamPropertiesVariableId; }
        }

        /// <summary>
        /// Gets the category.
        /// </summary>
        /// <value>
        /// The category.
        /// </value>
        public override ushort Category { get { return 0x0001; } }

        public override byte Func_InterfaceId
        {
			get { return 27; }
        }

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Indicates whether the specified object is equal to the current object by comparing the fields.
        /// </summary>
        /// <param name="obj">Object to compare with the current instance.</param>
        /// <returns>
        /// true if the specified object and the current object are equal; otherwise, false.
        /// </returns>
        public override bool Equals(object obj)
        {
            if (Equals(obj, null)) return false;
            // Any other runtime type is passed to the base comparison.
            if (obj.GetType() != typeof(ExtrinsicCamPropertiesVariable)) return base.Equals(obj);
            ExtrinsicCamPropertiesVariable p = (ExtrinsicCamPropertiesVariable)obj;
            // Compares the whole calibration array through TArray.Equals, so element order and
            // count both come from that comparison.
            if (!m_extrinsicCamProperties.Equals(p.m_extrinsicCamProperties)) return false;
            return true;
        }

        public static bool operator ==(ExtrinsicCamPropertiesVariable a, ExtrinsicCamPropertiesVariable b)
        {
            // If both are null, or both are same instance, return true.
            if (Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // Return true if the fields match:
            return a.Equals(b);
        }

        public static bool operator !=(ExtrinsicCamPropertiesVariable a, ExtrinsicCamPropertiesVariable b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes Object into BinaryWriter.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                m_extrinsicCamProperties.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Should never fail
                throw;
            }
        }

        /// <summary>
        /// Parses the Variable from the system response.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="count">The count.</param>
        /// <exception cref="System.Exception"></exception>
        
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // On success the field is replaced by a newly unpacked array, and Parsed is marked
                // Success only after the unpack returns.
                Globals.UnPack(reader, out m_extrinsicCamProperties);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // On failure Parsed is set to Failure before the exception is rethrown, so a
                // caller that catches it can still check the status. The field may already have
                // been replaced.
                base.Parsed = ParsedStatus.Failed;
                // Should never fail
                throw;
            }
        }

    }

    /// <summary>
    /// Image size in columns and rows
    /// </summary>
    /// [Variable]
	[Variable()]
    internal class ImageSizeVariable : VariableType
    {
        private TU16 m_scanDeviceColomn;
        private TU16 m_scanDeviceRow;
		public const ushort ImageSizeVariableId = 0x1b38;//6968

        /// <summary>
        /// Initializes a new instance of the <see cref="ImageSizeVariable"/> class.
        /// </summary>
        public ImageSizeVariable()
        {
            // The default image size is 320 columns by 240 rows.
            m_scanDeviceColomn = new TU16((ushort)320);
            m_scanDeviceRow = new TU16((ushort)240);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ImageSizeVariable"/> class.
        /// </summary>
        /// <param name="column">The column count.</param>
        /// <param name="row">The row count.</param>
        public ImageSizeVariable(TU16 column, TU16 row)
        {
            m_scanDeviceColomn = column;
            m_scanDeviceRow = row;
        }

        /// <summary>
        /// Gets or sets the column count.
        /// </summary>
        /// <value>
        /// The column count.
        /// </value>
		public TU16 Column
        {
            get { return m_scanDeviceColomn; }
            set { m_scanDeviceColomn = value; }
        }

        /// <summary>
        /// Gets or sets the row count.
        /// </summary>
        /// <value>
        /// The row count.
        /// </value>
		public TU16 Row
        {
            get { return m_scanDeviceRow; }
            set { m_scanDeviceRow = value; }
        }

        /// <summary>
        /// Gets the variable identifier.
        /// </summary>
        /// <value>
        /// The variable identifier.
        /// </value>
        public override ushort Variable_Id
        {
			get { return ImageSizeVariableId; }
        }

        /// <summary>
        /// Gets the category.
        /// </summary>
        /// <value>
        /// The category.
        /// </value>
        public override ushort Category { get { return 0x0001; } }

        public override byte Func_InterfaceId
        {
			get { return 27; }
        }

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Indicates whether the specified object is equal to the current object by comparing the fields.
        /// </summary>
        /// <param name="obj">Object to compare with the current instance.</param>
        /// <returns>
        /// true if the specified object and the current object are equal; otherwise, false.
        /// </returns>
        public override bool Equals(object obj)
        {
            if (Equals(obj, null)) return false;
            // Any other runtime type is passed to the base comparison.
            if (obj.GetType() != typeof(ImageSizeVariable)) return base.Equals(obj);
            ImageSizeVariable p = (ImageSizeVariable)obj;
            // Two image sizes are equal only when both the column and the row values match.
            if (!m_scanDeviceColomn.Equals(p.m_scanDeviceColomn)) return false;
            if (!m_scanDeviceRow.Equals(p.m_scanDeviceRow)) return false;
            return true;
        }

        public static bool operator ==(ImageSizeVariable a, ImageSizeVariable b)
        {
            // If both are null, or both are same instance, return true.
            if (Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // Return true if the fields match:
            return a.Equals(b);
        }

        public static bool operator !=(ImageSizeVariable a, ImageSizeVariable b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes Object into BinaryWriter.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Column is written before row. ParseBinaryStream reads them in the same order,
                // and both must stay in step with the device layout.
                m_scanDeviceColomn.ToBinaryStream(writer);
                m_scanDeviceRow.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Should never fail
                throw;
            }
        }
        /// <summary>
        /// Parses the Variable from the system response.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="count">The count.</param>
        /// <exception cref="System.Exception"></exception>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Column is unpacked first. If unpacking the row then throws, the column field
                // already holds the new value while Parsed becomes Failure.
                Globals.UnPack(reader, out m_scanDeviceColomn);
                Globals.UnPack(reader, out m_scanDeviceRow);
                // Success is recorded only after both values have been read.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                // Should never fail
                throw;
            }
        }
    }

    /// <summary>
    /// Profile threshold settings
    /// </summary>
    /// [Variable]
	[Variable()]
	internal class ProfileSettingsVariable : VariableType
    {
        /// <summary>
        /// The single threshold block is the entire payload of this variable. The same layout is
        /// shared by the mode, exposure, focus and zoom variables, which differ only in identifier.
        /// </summary>
        private ThresholdSettings m_scanDeviceTxAlgoControl;
		public const ushort ProfileSettingsVariableId = 0x1b39;//6969

        /// <summary>
        /// Initializes a new instance of the <see cref="ProfileSettingsVariable"/> class.
        /// </summary>
        public ProfileSettingsVariable()
        {
            // The default instance lets a new variable be written before any settings are
            // assigned.
            m_scanDeviceTxAlgoControl = new ThresholdSettings();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ProfileSettingsVariable"/> class.
        /// </summary>
        /// <param name="settings">The settings.</param>
        public ProfileSettingsVariable(ThresholdSettings settings)
        {
            m_scanDeviceTxAlgoControl = settings;
        }
       
        /// <summary>
        /// Gets or sets the settings.
        /// </summary>
        /// <value>
        /// The settings.
        /// </value>
        public ThresholdSettings Settings
        {
            get { return m_scanDeviceTxAlgoControl; }
            set { m_scanDeviceTxAlgoControl = value; }
        }

        /// <summary>
        /// Gets the variable identifier.
        /// </summary>
        /// <value>
        /// The variable identifier.
        /// </value>
        public override ushort Variable_Id
        {
            get { return ProfileSettingsVariableId; }
        }

        /// <summary>
        /// Gets the category.
        /// </summary>
        /// <value>
        /// The category.
        /// </value>
        public override ushort Category { get { return 0x0001; } }

        public override byte Func_InterfaceId
        {
			get { return 27; }
        }

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Indicates whether the specified object is equal to the current object by comparing the fields.
        /// </summary>
        /// <param name="obj">Object to compare with the current instance.</param>
        /// <returns>
        /// true if the specified object and the current object are equal; otherwise, false.
        /// </returns>
        public override bool Equals(object obj)
        {
            if (Equals(obj, null)) return false;
            // Any other runtime type is passed to the base comparison.
            if (obj.GetType() != typeof(ProfileSettingsVariable)) return base.Equals(obj);
            ProfileSettingsVariable p = (ProfileSettingsVariable)obj;
            if (!m_scanDeviceTxAlgoControl.Equals(p.m_scanDeviceTxAlgoControl)) return false;
            return true;
        }

        public static bool operator ==(ProfileSettingsVariable a, ProfileSettingsVariable b)
        {
            // If both are null, or both are same instance, return true.
            if (Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // Return true if the fields match:
            return a.Equals(b);
        }

        public static bool operator !=(ProfileSettingsVariable a, ProfileSettingsVariable b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes Object into BinaryWriter.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Writes through the Settings property, so a value assigned by the setter,
                // including null, is what gets written. A null value throws here.
                this.Settings.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Should never fail
                throw;
            }
        }

        /// <summary>
        /// Parses the Variable from the system response.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="count">The count.</param>
        /// <exception cref="System.Exception"></exception>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The out parameter replaces the field with a newly unpacked instance, so earlier
                // references returned by Settings keep the old values.
                Globals.UnPack(reader, out m_scanDeviceTxAlgoControl);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marks the failure before rethrowing so the status and the exception agree.
                base.Parsed = ParsedStatus.Failed;
                // Should never fail
                throw;
            }
        }
    }

    /// <summary>
    /// Mode threshold settings
    /// </summary>
    /// [Variable]
	[Variable()]
    internal class ModeSettingsVariable : VariableType
    {
        /// <summary>
        /// The layout is the same as the profile variable; only the identifier 0x1b3a separates the
        /// two on the wire.
        /// </summary>
        private ThresholdSettings m_requestFovSettings;
		public const ushort ModeSettingsVariableId = 0x1b3a;//6970

        /// <summary>
        /// Initializes a new instance of the <see cref="ModeSettingsVariable"/> class.
        /// </summary>
        public ModeSettingsVariable()
        {
            m_requestFovSettings = new ThresholdSettings();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ModeSettingsVariable"/> class.
        /// </summary>
        /// <param name="settings">The settings.</param>
        public ModeSettingsVariable(ThresholdSettings settings)
        {
            m_requestFovSettings = settings;
        }
        


        /// <summary>
        /// Gets or sets the settings.
        /// </summary>
        /// <value>
        /// The settings.
        /// </value>
        public ThresholdSettings Settings 
        {
            get { return m_requestFovSettings; }
            set { m_requestFovSettings = value; }
        }

        /// <summary>
        /// Gets the variable identifier.
        /// </summary>
        /// <value>
        /// The variable identifier.
        /// </value>
        public override ushort Variable_Id
        {
            get { return ModeSettingsVariableId; }
        }

        /// <summary>
        /// Gets the category.
        /// </summary>
        /// <value>
        /// The category.
        /// </value>
        public override ushort Category { get { return 0x0001; } }

        public override byte Func_InterfaceId
        {
			get { return 27; }
        }

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Indicates whether the specified object is equal to the current object by comparing the fields.
        /// </summary>
        /// <param name="obj">Object to compare with the current instance.</param>
        /// <returns>
        /// true if the specified object and the current object are equal; otherwise, false.
        /// </returns>
        public override bool Equals(object obj)
        {
            if (Equals(obj, null)) return false;
            // Any other runtime type is passed to the base comparison.
            if (obj.GetType() != typeof(ModeSettingsVariable)) return base.Equals(obj);
            ModeSettingsVariable p = (ModeSettingsVariable)obj;
            if (!m_requestFovSettings.Equals(p.m_requestFovSettings)) return false;
            return true;
        }

        public static bool operator ==(ModeSettingsVariable a, ModeSettingsVariable b)
        {
            // If both are null, or both are same instance, return true.
            if (Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // Return true if the fields match:
            return a.Equals(b);
        }

        public static bool operator !=(ModeSettingsVariable a, ModeSettingsVariable b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes Object into BinaryWriter.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Writes through the Settings property, so whatever the setter last stored is what
                // gets written.
                this.Settings.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Should never fail
                throw;
            }
        }

        /// <summary>
        /// Parses the Variable from the system response.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="count">The count.</param>
        /// <exception cref="System.Exception"></exception>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The unpack replaces the field with a new instance. Success is set only once it
                // returns.
                Globals.UnPack(reader, out m_requestFovSettings);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                // Should never fail
                throw;
            }
        }
    }

    /// <summary>
    /// Exposure threshold settings
    /// </summary>
    /// [Variable]
	[Variable()]
    internal class ExposureSettingsVariable : VariableType
    {
        /// <summary>
        /// The layout is the same as the other threshold variables; only the identifier 0x1b3b
        /// marks this block as exposure.
        /// </summary>
        private ThresholdSettings m_presentFovSettings;
		public const ushort ExposureSettingsVariableId = 0x1b3b;// 6971

        /// <summary>
        /// Initializes a new instance of the <see cref="ExposureSettingsVariable"/> class.
        /// </summary>
        public ExposureSettingsVariable()
        {
            m_presentFovSettings = new ThresholdSettings();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExposureSettingsVariable"/> class.
        /// </summary>
        /// <param name="settings">The settings.</param>
		public ExposureSettingsVariable(ThresholdSettings settings)
        {
            m_presentFovSettings = settings;
        }

		/// <summary>
		///  Gets or sets the settings.
		/// </summary>
		public ThresholdSettings Settings
		{
			get { return m_presentFovSettings; }
			set { m_presentFovSettings = value; }
		}

        /// <summary>
        /// Gets the variable identifier.
        /// </summary>
        /// <value>
        /// The variable identifier.
        /// </value>
        public override ushort Variable_Id
        {
			get { return ExposureSettingsVariableId; }
        }

        /// <summary>
        /// Gets the category.
        /// </summary>
        /// <value>
        /// The category.
        /// </value>
        public override ushort Category { get { return 0x0001; } }

        public override byte Func_InterfaceId
        {
			get { return 27; }
        }

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Indicates whether the specified object is equal to the current object by comparing the fields.
        /// </summary>
        /// <param name="obj">Object to compare with the current instance.</param>
        /// <returns>
        /// true if the specified object and the current object are equal; otherwise, false.
        /// </returns>
        public override bool Equals(object obj)
        {
            if (Equals(obj, null)) return false;
            // Any other runtime type is passed to the base comparison.
            if (obj.GetType() != typeof(ExposureSettingsVariable)) return base.Equals(obj);
            ExposureSettingsVariable p = (ExposureSettingsVariable)obj;
            if (!m_presentFovSettings.Equals(p.m_presentFovSettings)) return false;
            return true;
        }

        public static bool operator ==(ExposureSettingsVariable a, ExposureSettingsVariable b)
        {
            // If both are null, or both are same instance, return true.
            if (Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // Return true if the fields match:
            return a.Equals(b);
        }

        public static bool operator !=(ExposureSettingsVariable a, ExposureSettingsVariable b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes Object into BinaryWriter.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.Settings.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Should never fail
                throw;
            }
        }

        /// <summary>
        /// Parses the Variable from the system response.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="count">The count.</param>
        /// <exception cref="System.Exception"></exception>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The unpack replaces the field with a new instance, and a failure leaves Parsed
                // as Failure before rethrowing.
                Globals.UnPack(reader, out m_presentFovSettings);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                // Should never fail
                throw;
            }
        }
    }

    /// <summary>
    /// Focus threshold settings
    /// </summary>
    /// [Variable]
	[Variable()]
    internal class FocusSettingsVariable : VariableType
    {
        /// <summary>
        /// The layout is the same as the other threshold variables; only the identifier 0x1b3c
        /// marks this block as focus.
        /// </summary>
        private ThresholdSettings m_minFovSettings;
		public const ushort FocusSettingsVariableId = 0x1b3c; //6972

        /// <summary>
        /// Initializes a new instance of the <see cref="FocusSettingsVariable"/> class.
        /// </summary>
        public FocusSettingsVariable()
        {
            m_minFovSettings = new ThresholdSettings();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="FocusSettingsVariable"/> class.
        /// </summary>
        /// <param name="settings">The settings.</param>
		public FocusSettingsVariable(ThresholdSettings settings)
        {
            m_minFovSettings = settings;
        }

		/// <summary>
		/// Gets or sets the settings.
		/// </summary>
		/// <value>
		/// The settings.
		/// </value>
		public ThresholdSettings Settings
		{
			get { return m_minFovSettings; }
			set { m_minFovSettings = value; }
		}


        /// <summary>
        /// Gets the variable identifier.
        /// </summary>
        /// <value>
        /// The variable identifier.
        /// </value>
        public override ushort Variable_Id
        {
			get { return FocusSettingsVariableId; }
        }

        /// <summary>
        /// Gets the category.
        /// </summary>
        /// <value>
        /// The category.
        /// </value>
        public override ushort Category { get { return 0x0001; } }

        public override byte Func_InterfaceId
        {
			get { return 27; }
        }

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Indicates whether the specified object is equal to the current object by comparing the fields.
        /// </summary>
        /// <param name="obj">Object to compare with the current instance.</param>
        /// <returns>
        /// true if the specified object and the current object are equal; otherwise, false.
        /// </returns>
        public override bool Equals(object obj)
        {
            if (Equals(obj, null)) return false;
            // Any other runtime type is passed to the base comparison.
            if (obj.GetType() != typeof(FocusSettingsVariable)) return base.Equals(obj);
            FocusSettingsVariable p = (FocusSettingsVariable)obj;
            if (!m_minFovSettings.Equals(p.m_minFovSettings)) return false;
            return true;
        }

        public static bool operator ==(FocusSettingsVariable a, FocusSettingsVariable b)
        {
            // If both are null, or both are same instance, return true.
            if (Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // Return true if the fields match:
            return a.Equals(b);
        }

        public static bool operator !=(FocusSettingsVariable a, FocusSettingsVariable b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes Object into BinaryWriter.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.Settings.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Should never fail
                throw;
            }
        }

        /// <summary>
        /// Parses the Variable from the system response.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="count">The count.</param>
        /// <exception cref="System.Exception"></exception>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The unpack replaces the field with a new instance, and a failure leaves Parsed
                // as Failure before rethrowing.
                Globals.UnPack(reader, out m_minFovSettings);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                // Should never fail
                throw;
            }
        }
    }

    /// <summary>
    /// Zoom threshold settings
    /// </summary>
    /// [Variable]
	[Variable()]
    internal class ZoomSettingsVariable : VariableType
    {
        /// <summary>
        /// The layout is the same as the other threshold variables; only the identifier 0x1b3d
        /// marks this block as zoom.
        /// </summary>
        private ThresholdSettings m_zoomSettings;
		public const ushort ZoomSettingsVariableId = 0x1b3d; //6973

        /// <summary>
        /// Initializes a new instance of the <see cref="ZoomSettingsVariable"/> class.
        /// </summary>
        public ZoomSettingsVariable()
        {
            m_zoomSettings = new ThresholdSettings();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ZoomSettingsVariable"/> class.
        /// </summary>
        /// <param name="settings">The settings.</param>
		public ZoomSettingsVariable(ThresholdSettings settings)
        {
            m_zoomSettings = settings;
        }

		/// <summary>
		/// Gets or sets the settings.
		/// </summary>
		/// <value>
		/// The settings.
		/// </value>
		public ThresholdSettings Settings
		{
			get { return m_zoomSettings; }
			set { m_zoomSettings = value; }
		}

        /// <summary>
        /// Gets the variable identifier.
        /// </summary>
        /// <value>
        /// The variable identifier.
        /// </value>
        public override ushort Variable_Id
        {
			get { return ZoomSettingsVariableId; }
        }

        /// <summary>
        /// Gets the category.
        /// </summary>
        /// <value>
        /// The category.
        /// </value>
        public override ushort Category { get { return 0x0001; } }

        public override byte Func_InterfaceId
        {
			get { return 27; }
        }

        /// <summary>
        /// As in the other variables, a constant hash keeps hashing consistent with value equality
        /// while Settings stays mutable.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Indicates whether the specified object is equal to the current object by comparing the fields.
        /// </summary>
        /// <param name="obj">Object to compare with the current instance.</param>
        /// <returns>
        /// true if the specified object and the current object are equal; otherwise, false.
        /// </returns>
        public override bool Equals(object obj)
        {
            if (Equals(obj, null)) return false;
            // Any other runtime type is passed to the base comparison.
            if (obj.GetType() != typeof(ZoomSettingsVariable)) return base.Equals(obj);
            ZoomSettingsVariable p = (ZoomSettingsVariable)obj;
            if (!m_zoomSettings.Equals(p.m_zoomSettings)) return false;
            return true;
        }

        public static bool operator ==(ZoomSettingsVariable a, ZoomSettingsVariable b)
        {
            // If both are null, or both are same instance, return true.
            if (Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // Return true if the fields match:
            return a.Equals(b);
        }

        public static bool operator !=(ZoomSettingsVariable a, ZoomSettingsVariable b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes Object into BinaryWriter.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.Settings.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Should never fail
                throw;
            }
        }

        /// <summary>
        /// Parses the Variable from the system response.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="count">The count.</param>
        /// <exception cref="System.Exception"></exception>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The unpack replaces the field with a new instance, and a failure leaves Parsed
                // as Failure before rethrowing.
                Globals.UnPack(reader, out m_zoomSettings);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                // Should never fail
                throw;
            }
        }
    }
}
