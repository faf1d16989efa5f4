/*
 * Pairs a file number with a file name as a device data value that is serialised to a binary
 * stream. The number is written before the name, and ParseBinaryStream reads them in that order,
 * so the field order must match on both sides. Two instances are equal only when both the number
 * and the name match.
 */
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Data]
	internal class FileInfo : DeviceValueType
	{
		private TU32 fileNumber;

		private TStringA fileName;

		public const ushort FileInfoTypeId = 3600;

		public FileInfo()
		{
			fileNumber = new TU32();
			fileName = new TStringA();
		}

		public FileInfo(TU32 fileNr, TStringA fileName)
		{
			fileNumber = fileNr;
			this.fileName = fileName;
		}

		public TU32 FileNumber
		{
			get
			{
				return fileNumber;
			}
			set
			{
				fileNumber = value;
			}
		}

		public TStringA FileName
		{
			get
			{
				return fileName;
			}
			set
			{
				fileName = value;
			}
		}

		/// <summary>
		/// Must stay equal to FileInfoTypeId, which repeats the same literal.
		/// </summary>
		public override ushort Type_Id => 3600;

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
			if (obj.GetType() == typeof(FileInfo))
			{
				FileInfo other = (FileInfo)obj;
				if (fileNumber.Equals(other.fileNumber))
				{
					if (fileName.Equals(other.fileName))
					{
						return true;
					}
					return false;
				}
				return false;
			}
			// Objects of another runtime type, including subclasses, are passed to the base Equals
			// rather than compared field by field.
			return base.Equals(obj);
		}

		public static bool operator ==(FileInfo a, FileInfo b)
		{
			if ((object)a != null)
			{
				return a.Equals(b);
			}
			if ((object)b == null)
			{
				return true;
			}
			return false;
		}

		public static bool operator !=(FileInfo a, FileInfo b)
		{
			return !(a == b);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				fileNumber.ToBinaryStream(writer);
				fileName.ToBinaryStream(writer);
			}
			catch
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack(reader, out fileNumber);
				Globals.UnPack(reader, out fileName);
				// Parsed is set to Complete only after both fields have been read without an
				// exception.
				base.Parsed = ParsedStatus.Complete;
			}
			catch
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
