using System;
using System.ComponentModel;
using System.IO;
using System.IO.Ports;
using Brimeto.Types;
using Brimeto.Types.Devices;

using SA = System.Diagnostics;


namespace DeviceMessages
{
	/// <summary>
	/// Get Region of Interest Size
	/// 
	/// This function allows the caller to get camera region of interest width and height in pixels.
	/// </summary>
	[Request]
	internal class GetRegionOfInterestSizeRequest : DeviceRequest<GetRegionOfInterestSizeRequest>
	{
        /// <summary>
        /// Contructor
        /// Initialize all items in collection class
        /// </summary>
		public GetRegionOfInterestSizeRequest()
            : base()
		{
			// Starts with Sensor.None; set the camera whose region of interest is wanted.
			this.camera = Sensor.None;
		}

        /// <summary>
        /// Constructor
        /// Initialize all items in collection class
        /// </summary>
		public GetRegionOfInterestSizeRequest(
			Sensor cameraId
			)
			: base()
		{
			this.camera = cameraId;
		}

		private Sensor camera;
		/// <summary>
		/// camera Id
		/// </summary>
		public Sensor Camera
		{
			get { return (this.camera); }
			set { this.camera = (value); }
		}
        
        /// <summary>
        /// Id 4 on interface 54; the reply carries width and height.
        /// </summary>
        public const Byte MessageId = 4;

        /// <summary>
        /// Is Internal
        /// </summary>
		[DefaultValue(false)]
		public override System.Boolean IsInternal
		{
			get { return false; }
		}

		/// <summary>
		/// Function Identifier
		/// </summary>
		public override Byte Func_Id
		{
			get { return GetRegionOfInterestSizeRequest.MessageId; }
		}

		/// <summary>
		/// Function Name
		/// </summary>
		public override System.String Func_Name
		{
			get { return "GetRegionOfInterestSize"; }
		}

		/// <summary>
		/// Interface Id
		/// </summary>
		public override Byte Func_InterfaceId
		{
			get { return 54; }
		}

		/// <summary>
		/// DefaultTimeOut 
		/// </summary>
		public override TU16 DefaultTimeOut
		{
			get { return (TU16)0; }
		}

		/// <summary>
		/// To Binary Stream
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

				// The payload is the camera enum alone; parsing reads the same one field.
				CalrivoSerializeRoot.WriteEnum<Sensor>(this.camera, writer);

			}
			catch (Exception ex)
			{
                throw;
            }

		}

		/// <summary>
		/// Parse Binary Stream
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Data byte count</param>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count)
		{
			try
			{

				// The value read is cast to Sensor without checking the range.
				this.camera = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);

				do { base.Parsed = ParsedStatus.Complete; } while(false);
			}
			catch (Exception ex)
			{
                do { base.Parsed = ParsedStatus.Failed; } while(false);
                throw;
			}
		}
	}
}
