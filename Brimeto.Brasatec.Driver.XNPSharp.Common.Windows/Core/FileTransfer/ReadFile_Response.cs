using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

#pragma warning disable     // Inhibit all warnings

namespace Brimeto.Core.FileTransfer
{
	/// <summary>
	/// Given a name and file area, returns as much of the indicated file 
	/// starting at offset in the appropriate file area. If the file doesn't 
	/// exist, or some other file I/O or hardware error occurs, then a fail 
	/// status will be returned in the response
	/// </summary>
     [Response]
    internal class ReadFile_Response  : DeviceResponse<ReadFile_Response>
	{
		/// <summary>
		/// ReadFile function Id
		/// </summary>
		public const byte Id = 0x0A;
		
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
		/// Buffer contains the file data.
		/// </summary>
		private TBlob _Buffer;
		
		/// <summary>
		/// Gets or sets the buffer.
		/// </summary>
		/// <value>The buffer.</value>
		public Brimeto.Types.TBlob Buffer
		{
			get
			{
				return _Buffer;
			}

			set
			{
				_Buffer = value;
			}
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="ReadFile_Response"/> class.
		/// Constructor with no parameters
		/// </summary>
		public ReadFile_Response()
		{
			_Count = new TU32();
			_Buffer = new TBlob();
			
		} //default

		/// <summary>
		/// Initializes a new instance of the <see cref="ReadFile_Response"/> class.
		/// Constructor with parameter for each member in the structure
		/// </summary>
		/// <param name="count">The count.</param>
		/// <param name="buffer">The buffer.</param>
		public ReadFile_Response(
		                         Brimeto.Types.TU32 count,
		                         Brimeto.Types.TBlob buffer)
		{
			_Count = count;
			_Buffer = buffer;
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
				return "ReadFile";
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
				// The count is written before the buffer, and ParseBinaryStream depends on that
				// order.
				_Count.ToBinaryStream(writer);
				_Buffer.ToBinaryStream(writer);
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
				Globals.UnPack<TU32>(reader, out _Count);
				// The blob is read immediately after the count, so a count that is read wrongly
				// shifts where the blob begins.
				Globals.UnPack<TBlob>(reader, out _Buffer);
				// Complete is set only once both the count and the blob have been read.
				Parsed = ParsedStatus.Complete;
			}
			catch(System.Exception )
			{
				// Failed is recorded before the rethrow; fields already unpacked keep the values
				// they were given.
				Parsed = ParsedStatus.Failed;
				throw ;
			}
		} //ParseBinaryStream
	} //End of DeviceResponseAutoIncGen:ReadFile_Response
} //End of namespace
