using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

#pragma warning disable     // Inhibit all warnings

namespace Brimeto.Core.InstrumentConnect
{
	/// <summary>
	/// Establishes a connection with the Supervisor. Once you receive a successful
	/// reply, save the SessionInfo and clientId. All other supervisor functions
	/// requires the information.
	/// </summary>
	[Response]
	internal class Prepare_Response : DeviceResponse<Prepare_Response>
	{
		/// <summary>
		/// Prepare function Id
		/// </summary>
		public const byte Id = 0x01;

		/// <summary>
		/// Initializes a new instance of the <see cref="Prepare_Response"/> class.
		/// Constructor with no parameters
		/// </summary>
		public Prepare_Response()
		{

		} //default

		/// <summary>
		/// Gets a value indicating whether this instance is internal.
		/// </summary>
		/// <value><c>true</c> if this instance is internal; otherwise, <c>false</c>.</value>
		[DefaultValue(false)]
			public override bool IsInternal
		{
			get
			{
				return (false);
			}
		}

		/// <summary>
		/// Gets the function id.
		/// </summary>
		/// <value>The function id.</value>
		public override byte Func_Id
		{
			get
			{
				return Id;
			}
		}

		/// <summary>
		/// Gets the name of the func.
		/// </summary>
		/// <value>The name of the func.</value>
		public override string Func_Name
		{
			get
			{
				return "Prepare";
			}
		}

		/// <summary>
		/// Gets the func_ interface id.
		/// </summary>
		/// <value>The func_ interface id.</value>
		public override byte Func_InterfaceId
		{
			get
			{
				return 252;
			}
		}

		/// <summary>
		/// Gets the default time out.
		/// </summary>
		/// <value>The default time out.</value>
		public override TU16 DefaultTimeOut
		{
			get
			{
				// This timeout is kept equal to the Prepare request's value of 3.
				return (((TU16)((TU16)3)));
			}
		}

		/// <summary>
		/// To the binary stream.
		/// </summary>
		/// <param name="writer">The writer.</param>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		} //ToBinaryStream

		/// <summary>
		/// Parses the binary stream.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="count">The count.</param>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// The response has no payload, so parsing reads nothing from the reader and always
				// succeeds; the count argument is not used.
				Parsed = ParsedStatus.Complete;
			}
			catch (System.Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		} //ParseBinaryStream
	} //End of DeviceResponseAutoIncGen:Prepare_Response
} //End of namespace
