/*
 * Describes the request with function code 5 on interface 53 that asks for a number of samples
 * from a chosen sensor and face mode. ParseBinaryStream fills the three fields from a stream and
 * marks the inherited Parsed status, while the constructors set the fields directly; the reported
 * default timeout is 0.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class GetImageMatchingTemplateAngles2Request : DeviceRequest<GetImageMatchingTemplateAngles2Request>
	{
		private TU32 noSamples;

		private Sensor cameraId;

		private Mode1 faceSelection;

		public const byte RequestCode = 5;

		public TU32 NoSamples
		{
			get
			{
				return noSamples;
			}
			set
			{
				noSamples = value;
			}
		}

		public Sensor CameraId
		{
			get
			{
				return cameraId;
			}
			set
			{
				cameraId = value;
			}
		}

		public Mode1 FaceSelection
		{
			get
			{
				return faceSelection;
			}
			set
			{
				faceSelection = value;
			}
		}

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get
			{
				return false;
			}
		}

		public override byte Func_Id
		{
			get
			{
				return RequestCode;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "GetImageMatchingTemplateAngles2";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 53;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return (TU16)0;
			}
		}

		public GetImageMatchingTemplateAngles2Request()
		{
			noSamples = new TU32();
			cameraId = Sensor.None;
			faceSelection = Mode1.Normal;
		}

		/// <summary>
		/// The face1OrFace2 argument is stored in faceSelection; the parameterless form uses
		/// Mode1.Normal and Sensor.None with an empty sample count.
		/// </summary>
		public GetImageMatchingTemplateAngles2Request(TU32 noSamples, Sensor cameraId, Mode1 face1OrFace2)
		{
			this.noSamples = noSamples;
			this.cameraId = cameraId;
			faceSelection = face1OrFace2;
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Wire order is sample count, face mode, then sensor, which differs from the order
				// the fields are declared in; reading in declaration order would give each enum
				// the other's value.
				Globals.UnPack(reader, out noSamples);
				faceSelection = (Mode1)CalrivoSerializeRoot.ReadEnum<Mode1>(reader);
				cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// Failure is recorded before rethrowing, so a partly read request is flagged
				// rather than reported Complete.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
