using System;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

#pragma warning disable     // Inhibit all warnings

namespace Brimeto.Core.FileTransfer
{
	/// <summary>
	/// Instructs the receiver to write data to a file.
	/// </summary>
	[Request]
	internal class WriteFile_Request : DeviceRequest<WriteFile_Request>
	{
		/// <summary>
		/// WriteFile function Id
		/// </summary>
		public const byte Id = 0x09;

		/// <summary>
		/// Reserved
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
		/// The file data to be transfered to the device.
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
		/// Identifies the file area of the device
		/// </summary>
		private FileArea _FileArea;

		/// <summary>
		/// Gets or sets the file area.
		/// </summary>
		/// <value>The file area.</value>
		public Brimeto.Core.FileTransfer.FileArea FileArea
		{
			get
			{
				return _FileArea;
			}

			set
			{
				_FileArea = value;
			}
		}

		/// <summary>
		/// Identifies the file name
		/// </summary>
		private TStringA _FileName;

		/// <summary>
		/// Gets or sets the name of the file.
		/// </summary>
		/// <value>The name of the file.</value>
		public Brimeto.Types.TStringA FileName
		{
			get
			{
				return _FileName;
			}

			set
			{
				_FileName = value;
			}
		}

		/// <summary>
		/// The current data block offset from the beginning of the file
		/// </summary>
		private TU32 _Offset;

		/// <summary>
		/// Gets or sets the offset.
		/// </summary>
		/// <value>The offset.</value>
		public Brimeto.Types.TU32 Offset
		{
			get
			{
				return _Offset;
			}

			set
			{
				_Offset = value;
			}
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="WriteFile_Request"/> class.
		/// Constructor with no parameters
		/// </summary>
		public WriteFile_Request()
		{
			// Count is documented as reserved, so a default instance leaves it at its initial
			// value.
			_Count = new TU32();
			_Buffer = new TBlob();
			// FileArea.None is the default, so a caller must set a real area before sending.
			_FileArea = Brimeto.Core.FileTransfer.FileArea.None;
			_FileName = new TStringA();
			_Offset = new TU32();
		} //default

		/// <summary>
		/// Initializes a new instance of the <see cref="WriteFile_Request"/> class.
		/// Constructor with parameter for each member in the structure
		/// </summary>
		/// <param name="count">The count.</param>
		/// <param name="buffer">The buffer.</param>
		/// <param name="fileArea">The file area.</param>
		/// <param name="fileName">Name of the file.</param>
		/// <param name="offset">The offset.</param>
		public WriteFile_Request(
			                     Brimeto.Types.TU32 count,
			                     Brimeto.Types.TBlob buffer,
			                     Brimeto.Core.FileTransfer.FileArea fileArea,
			                     Brimeto.Types.TStringA fileName,
			                     Brimeto.Types.TU32 offset)
		{
			_Count = count;
			// The buffer is stored as given and is not copied, so changes the caller makes to the
			// blob afterwards will show up in this request.
			_Buffer = buffer;
			_FileArea = fileArea;
			_FileName = fileName;
			_Offset = offset;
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
				// Interface 16 holds the file transfer functions; WriteFile uses 0x09 and ReadFile
				// uses 0x0A within it.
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
				// A block write waits 30 by default, ten times the Prepare timeout, which gives
				// the device room for its own file input and output.
				return (((TU16)((TU16)30)));
			}
		}
	} //End of DeviceRequestAutoIncGen:WriteFile_Request
} //End of namespace
