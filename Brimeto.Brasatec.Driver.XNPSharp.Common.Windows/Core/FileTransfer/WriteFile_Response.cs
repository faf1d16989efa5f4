using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

#pragma warning disable     // Inhibit all warnings

namespace Brimeto.Core.FileTransfer
{
	/// <summary>
	/// Instructs the receiver to write data to a file.
	/// </summary>
     [Response]
    internal class WriteFile_Response  : DeviceResponse<WriteFile_Response>
	{
		/// <summary>
		/// WriteFile function Id
		/// </summary>
		public const byte Id = 0x09;
		
		/// <summary>
		/// Offset of the last successfully written byte relative to 
		/// the beginning of the file
		/// </summary>
		private TU32 _Count;
		
		/// <summary>
		/// Gets or sets the count.
		/// </summary>
		/// <value>The count.</value>
		public Brimeto.Types.TU32 Count
		{
			get
			{
				return _Count;
			}

			set
			{
				_Count = value;
			}
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="WriteFile_Response"/> class.
		/// Constructor with no parameters
		/// </summary>
		public WriteFile_Response()
		{
			_Count = new TU32();
			
		} //default

		/// <summary>
		/// Initializes a new instance of the <see cref="WriteFile_Response"/> class.
		/// Constructor with parameter for each member in the structure
		/// </summary>
		/// <param name="count">The count.</param>
		public WriteFile_Response(Brimeto.Types.TU32 count)
		{
			// The count is stored as given; the full constructor does not check it against any
			// offset.
			_Count = count;
		} //End of full constructor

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
				return "WriteFile";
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
				return 16;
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
				return (((TU16)((TU16)30)));
			}
		}

		/// <summary>
		/// To the binary stream.
		/// </summary>
		/// <param name="writer">The writer.</param>
		public override void ToBinaryStream( BinaryWriter writer )
		{
			try
			{
				// The count is the only field on the wire, and ParseBinaryStream reads it back in
				// the same form.
				_Count.ToBinaryStream(writer);
			}
			catch(System.Exception )
			{
				throw ;
			}
		} //ToBinaryStream

		/// <summary>
		/// Parses the binary stream.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="count">The count.</param>
		public override void ParseBinaryStream( BinaryReader reader, int count )
		{
			try
			{
				// Count here is the offset of the last byte written successfully, so a caller can
				// resume the transfer from it after a short write.
				Globals.UnPack<TU32>(reader, out _Count);
				// This is set only after the count has been read; a truncated stream throws before
				// this point and marks the response Failed.
				Parsed = ParsedStatus.Complete;
			}
			catch(System.Exception )
			{
				Parsed = ParsedStatus.Failed;
				throw ;
			}
		} //ParseBinaryStream
	} //End of DeviceResponseAutoIncGen:WriteFile_Response
} //End of namespace
