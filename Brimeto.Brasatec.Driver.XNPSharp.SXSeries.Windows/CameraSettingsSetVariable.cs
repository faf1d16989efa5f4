/*
 * Carries five gain-with-saturation settings as device variable 6964 and converts them to and from
 * a binary stream. Writing and reading both walk the settings in the order tele, meas, over, pano,
 * plum, and parsing records in Parsed whether all five were read. Equality is member-wise over
 * those five settings, with the == and != operators delegating to Equals.
 */
#pragma warning disable 1591
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages
{
	[Variable]
	internal class CameraSettingsSetVariable : VariableType
	{
		private GainWithSaturation _teleCameraSettings;
		private GainWithSaturation _measCameraSettings;
		private GainWithSaturation _overCameraSettings;
		private GainWithSaturation _panoCameraSettings;
		private GainWithSaturation _plumCameraSettings;

		public const ushort CameraSettingsSetId = 6964;

		/// <summary>
		/// Each setting gets its own new default value; the assignment order here has no effect on
		/// the stream order.
		/// </summary>
		public CameraSettingsSetVariable()
		{
			_measCameraSettings = new GainWithSaturation();
			_overCameraSettings = new GainWithSaturation();
			_panoCameraSettings = new GainWithSaturation();
			_plumCameraSettings = new GainWithSaturation();
			_teleCameraSettings = new GainWithSaturation();

		}

		/// <summary>
		/// Stores each argument in its field; the parameter order follows the stream order.
		/// </summary>
		public CameraSettingsSetVariable(GainWithSaturation teleCameraSettings, GainWithSaturation measCameraSettings, GainWithSaturation overCameraSettings, GainWithSaturation panoCameraSettings, GainWithSaturation plumCameraSettings)
		{
			_teleCameraSettings = teleCameraSettings;
			_measCameraSettings = measCameraSettings;
			_overCameraSettings = overCameraSettings;
			_panoCameraSettings = panoCameraSettings;
			_plumCameraSettings = plumCameraSettings;
		}
		
		public GainWithSaturation TeleCameraSettings
		{
			get { return _teleCameraSettings; }
			set { _teleCameraSettings = value; }
		}

		public GainWithSaturation MeasCameraSettings
		{
			get { return _measCameraSettings; }
			set { _measCameraSettings = value; }
		}

		public GainWithSaturation OverCameraSettings
		{
			get { return _overCameraSettings; }
			set { _overCameraSettings = value; }
		}

		public GainWithSaturation PanoCameraSettings
		{
			get { return _panoCameraSettings; }
			set { _panoCameraSettings = value; }
		}

		public GainWithSaturation PlumCameraSettings
		{
			get { return _plumCameraSettings; }
			set { _plumCameraSettings = value; }
		}

		/// <summary>
		/// Shares its category and interface number with CameraSettingsSetBVariable and differs
		/// only in this identifier.
		/// </summary>
		public override UInt16 Variable_Id
		{
			get { return CameraSettingsSetId; }
		}

		public override UInt16 Category
		{
			get { return 64; }
		}

		public override byte Func_InterfaceId
		{
			get { return 27; }
		}

		/// <summary>
		/// A constant hash keeps GetHashCode consistent with Equals, since equal instances always
		/// hash the same.
		/// </summary>
		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}
			// Objects of any other runtime type are compared by the base class instead.
			if (obj.GetType() != typeof(CameraSettingsSetVariable))
			{
				return base.Equals(obj);
			}

			CameraSettingsSetVariable aCObj = (CameraSettingsSetVariable)obj;
			if (!(this._teleCameraSettings.Equals(aCObj._teleCameraSettings)))
				return false;
			if (!(this._measCameraSettings.Equals(aCObj._measCameraSettings)))
				return false;
			if (!(this._overCameraSettings.Equals(aCObj._overCameraSettings)))
				return false;
			if (!(this._panoCameraSettings.Equals(aCObj._panoCameraSettings)))
				return false;
			if (!(this._plumCameraSettings.Equals(aCObj._plumCameraSettings)))
				return false;
				
			return true;
		}

		public static bool operator ==(CameraSettingsSetVariable a, CameraSettingsSetVariable b)
		{
			// Handles null operands without calling Equals on a null reference; a non-null left
			// side with a null right side reaches Equals and yields false.
			if ((object)a == null && (object)b == null)
				return true;
			if ((object)a == null)
				return false;
			return a.Equals(b);
		}

		public static bool operator !=(CameraSettingsSetVariable a, CameraSettingsSetVariable b)
		{
			return !(a == b);
		}


		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Must stay in step with ParseBinaryStream, which reads the same five settings in
				// this order.
				_teleCameraSettings.ToBinaryStream(writer);
				_measCameraSettings.ToBinaryStream(writer);
				_overCameraSettings.ToBinaryStream(writer);
				_panoCameraSettings.ToBinaryStream(writer);
				_plumCameraSettings.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Each UnPack overwrites its field, so a failure part-way leaves the earlier
				// settings already replaced.
				reader.UnPack(out _teleCameraSettings);
				reader.UnPack(out _measCameraSettings);
				reader.UnPack(out _overCameraSettings);
				reader.UnPack(out _panoCameraSettings);
				reader.UnPack(out _plumCameraSettings);

				// Complete is set only once every read has succeeded.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// The Failed status stays on the object after the exception propagates.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
#pragma warning restore 1591
