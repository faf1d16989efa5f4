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
	/// Get Region of Interest Size Complete
	/// </summary>
	[Response]
	internal class GetRegionOfInterestSizeResponse : DeviceResponse<GetRegionOfInterestSizeResponse>
	{
        /// <summary>
        /// Contructor
        /// Initialize all items in collection class
        /// </summary>
		public GetRegionOfInterestSizeResponse()
            : base()
		{
			// Both sizes start as defaults so a fresh reply serialises without null fields.
			this.width = new TU16();
			this.height = new TU16();
		}

        /// <summary>
        /// Constructor
        /// Initialize all items in collection class
        /// </summary>
		public GetRegionOfInterestSizeResponse(
			TU16 width,
			TU16 height
			)
			: base()
		{
			this.width = width;
			this.height = height;
		}

		private TU16 width;
		private TU16 height;
		/// <summary>
		/// width
		/// </summary>
		public TU16 Width
		{
			get { return (this.width); }
			set { this.width = (value); }
		}


		/// <summary>
		/// height
		/// </summary>
		public TU16 Height
		{
			get { return (this.height); }
			set { this.height = (value); }
		}
        
        /// <summary>
        /// The same id and name as the request, so the reply pairs with it.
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
			get { return GetRegionOfInterestSizeResponse.MessageId; }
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

				// Wire order is width then height, and parsing must read them in the same order.
				this.width.ToBinaryStream(writer);
				this.height.ToBinaryStream(writer);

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

				// Width is read before height; if the two are swapped the image size comes out
				// transposed.
				Globals.UnPack(reader, out this.width);
				Globals.UnPack(reader, out this.height);

				// Parsed is set to Yes only after both sizes are read.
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
