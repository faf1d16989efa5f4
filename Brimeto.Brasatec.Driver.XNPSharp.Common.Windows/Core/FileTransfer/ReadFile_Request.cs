using System.ComponentModel;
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
     [Request]
    internal class ReadFile_Request  : DeviceRequest<ReadFile_Request>
	{
		/// <summary>
		/// ReadFile function Id
		/// </summary>
		public const byte Id = 0x0A;
		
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
		/// Initializes a new instance of the <see cref="ReadFile_Request"/> class.
		/// Constructor with no parameters
		/// </summary>
		public ReadFile_Request()
		{
			// Count is documented as reserved, so a default request sends its initial value.
			_Count = new TU32();
			_FileArea = Brimeto.Core.FileTransfer.FileArea.None;
			_FileName = new TStringA();
			// The offset starts at its initial value, so without a change the read begins at the
			// start of the file.
			_Offset = new TU32();
			
		} //default

		/// <summary>
		/// Initializes a new instance of the <see cref="ReadFile_Request"/> class.
		/// Constructor with parameter for each member in the structure
		/// </summary>
		/// <param name="count">The count.</param>
		/// <param name="fileArea">The file area.</param>
		/// <param name="fileName">Name of the file.</param>
		/// <param name="offset">The offset.</param>
		public ReadFile_Request(
		                        Brimeto.Types.TU32 count,
		                        Brimeto.Core.FileTransfer.FileArea fileArea,
		                        Brimeto.Types.TStringA fileName,
		                        Brimeto.Types.TU32 offset)
		{
			// The arguments are stored as given, with no null check and no copy.
			_Count = count;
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
				// This matches the ReadFile response timeout of 30.
				return (((TU16)((TU16)30)));
			}
		}
	} //End of DeviceRequestAutoIncGen:ReadFile_Request
} //End of namespace
