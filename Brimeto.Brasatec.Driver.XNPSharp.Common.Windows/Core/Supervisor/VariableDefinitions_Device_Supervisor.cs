using System;
using System.Linq;
using Brimeto.Types;
using Brimeto.Types.Devices;
using CommonTypes = Brimeto.Core.CommonTypes;
using Brimeto.Core;

namespace Brimeto.Core.Supervisor
{
	/// <summary>
	/// Device serial and model information
	/// </summary>
	[Variable]
	internal class InstrumentDisplayData : VariableType
	{
		private TU32 mInstrumentSN;
		private TStringW mDeviceModel;
		private TU16 mModelTypeNumber;


		/// <summary>
		/// Variable Id for InstrumentDisplayData
		/// </summary>
		public const UInt16 VariableId = 65285;


		///<Summary> Constructor </Summary>
		public InstrumentDisplayData() : base()
		{
			// The default constructor fills every field, so Equals can call Equals on each field
			// without a null check.
			mInstrumentSN = new TU32();
			mDeviceModel = new TStringW();
			mModelTypeNumber = new TU16();
		}

		///<Summary> Constructor </Summary>
		public InstrumentDisplayData(TU32 instrumentSerialNumber, TStringW modelTypeName, TU16 modelTypeNumber) : base()
		{
			// The given objects are stored as passed. A null argument leaves a null field, and
			// Equals would then throw when it reaches that field.
			this.mInstrumentSN = instrumentSerialNumber;
			this.mDeviceModel = modelTypeName;
			this.mModelTypeNumber = modelTypeNumber;
		}
		
		/// <summary>
		/// Device Serial Number
		/// </summary>
		public TU32 InstrumentSerialNumber
		{
			get
			{
				return mInstrumentSN;
			}
			set
			{
				mInstrumentSN = value;
			}
		}

		/// <summary>
		/// Human readable device model name
		/// </summary>
		public TStringW ModelTypeName
		{
			get
			{
				return mDeviceModel;
			}
			set
			{
				mDeviceModel = value;
			}
		}

		/// <summary>
		/// Device model number
		/// </summary>
		public TU16 ModelTypeNumber
		{
			get
			{
				return mModelTypeNumber;
			}
			set
			{
				mModelTypeNumber = value;
			}
		}

		/// <summary>
		/// Variable ID
		/// </summary>
		public override UInt16 Variable_Id { get { return VariableId; } }
		/// <summary>
		/// Variable Category
		/// </summary>
		public override UInt16 Category { get { return 2; } }

		/// <summary>
		/// Function interface that this variable supports.
		/// </summary>
		public override byte Func_InterfaceId
		{
			get { return 255; }
		}



		/// <summary>
		/// GetHashCode
		/// </summary>
		public override int GetHashCode()
		{
			// Every instance hashes to the same value, so equal objects always share a hash code.
			// Hashed collections still work but fall back to Equals for every lookup.
			return 0;
		}

		/// <summary>
		/// Equals
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}

			// The exact runtime type is compared, so a derived instance is never treated as this
			// type and goes to base.Equals instead.
			Boolean isInstanceOfThisType = (obj.GetType() == typeof(InstrumentDisplayData));

			if (isInstanceOfThisType == true)
			{
				InstrumentDisplayData item = (InstrumentDisplayData)obj;
				if (this.mInstrumentSN.Equals(item.mInstrumentSN) == false)
				{
					return false;
				}
				if (this.mDeviceModel.Equals(item.mDeviceModel) == false)
				{
					return false;
				}
				if (this.mModelTypeNumber.Equals(item.mModelTypeNumber) == false)
				{
					return false;
				}

				return true;
			}
			else
			{
				return base.Equals(obj);
			}

		}

		/// <summary>
		/// Equals operator
		/// </summary>
		public static bool operator ==(InstrumentDisplayData a, InstrumentDisplayData b)
		{
			// The casts to object keep this null test from calling this operator again and
			// recursing.
			if ((object)a == null)
			{
				if ((object)b == null)
				{
					return true;
				}
				return false;
			}
			// A non-null a with a null b reaches Equals, which returns false on a null argument.
			return a.Equals(b);
		}

		/// <summary>
		/// Not Equals operator
		/// </summary>
		public static bool operator !=(InstrumentDisplayData a, InstrumentDisplayData b)
		{
			return (!(a == b));
		}

		/// <summary>
		/// This methods makes this variable type parse itself from a binary stream
		/// </summary>
		/// <param name="reader">the binary reader to parse the variable from</param>
		/// <param name="count">the length of the binary data</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				// Fields are read in wire order: serial number, model name, model number.
				// Reordering these calls misreads every field after the first change.
				Globals.UnPack(reader, out mInstrumentSN);
				Globals.UnPack(reader, out mDeviceModel);
				Globals.UnPack(reader, out mModelTypeNumber);
				// Complete is set only after all three fields unpack. If any read throws, the
				// status becomes Failed and the exception is still passed on to the caller.
				Parsed = ParsedStatus.Complete;
			}
			catch
			{
				Parsed = ParsedStatus.Failed;
				// Rethrowing keeps the original stack trace. Fields already read before the
				// failure keep their new values.
				throw;
			}
		}
	}


	/// <summary>
	/// Last updated Firmware package info
	/// </summary>
	[Variable]
	[Obsolete]
	internal class FirmwarePackageInfoV1 : VariableType
	{
		private TStringA mLastVersion;
		private TStringA mCurrentVersion;
		private CommonTypes.TSyncTime mLoadCompleted;
		private CommonTypes.TSyncTime mLoadStarted;
		private TStringA mComment;


		/// <summary>
		/// Variable Id for FirmwarePackageInfoV1
		/// </summary>
		public const UInt16 VariableId = 65286;


		///<Summary> Constructor </Summary>
		public FirmwarePackageInfoV1() : base()
		{
			// Every field starts non-null so Equals can compare fields directly.
			mLastVersion = new TStringA();
			mCurrentVersion = new TStringA();
			mLoadCompleted = new CommonTypes.TSyncTime();
			mLoadStarted = new CommonTypes.TSyncTime();
			mComment = new TStringA();
		}

		///<Summary> Constructor </Summary>
		public FirmwarePackageInfoV1(TStringA lastVersion, TStringA currentVersion, CommonTypes.TSyncTime loadCompleted, CommonTypes.TSyncTime loadStarted, TStringA comment) : base()
		{
			// Arguments are stored as given. A null argument makes Equals throw when it reaches
			// that field.
			this.mLastVersion = lastVersion ;
			this.mCurrentVersion = currentVersion ;
			this.mLoadCompleted = loadCompleted ;
			this.mLoadStarted = loadStarted ;
			this.mComment = comment;
		}

		/// <summary>
		/// Last updated version
		/// </summary>
		public TStringA LastVersion
		{
			get
			{
				return mLastVersion;
			}
			set { mLastVersion = value; }
		}

		/// <summary>
		/// Current firmware version info
		/// </summary>
		public TStringA CurrentVersion
		{
			get
			{
				return mCurrentVersion;
			}
			set { mCurrentVersion = value; }
		}
		
		/// <summary>
		/// Timestamp for when the update finished successful
		/// </summary>
		public CommonTypes.TSyncTime LoadCompleted
		{
			get
			{
				return mLoadCompleted;
			}
			set { mLoadCompleted = value; }
		}

		/// <summary>
		/// Timestamp for when the update started (but hasn't necessarily finished
		/// </summary>
		public CommonTypes.TSyncTime LoadStarted
		{
			get
			{
				return mLoadStarted;
			}
			set { mLoadStarted = value; }
		}

		/// <summary>
		/// Error message, if any, resulting for the last update attempt
		/// </summary>
		public TStringA Comment
		{
			get
			{
				return mComment;
			}
			set { mComment = value; }
		}

		/// <summary>
		/// Variable ID
		/// </summary>
		public override UInt16 Variable_Id { get { return VariableId; } }
		/// <summary>
		/// Variable Category
		/// </summary>
		public override UInt16 Category { get { return 2; } }

		/// <summary>
		/// Function interface that this variable supports.
		/// </summary>
		public override byte Func_InterfaceId
		{
			get { return 255; }
		}



		/// <summary>
		/// GetHashCode
		/// </summary>
		public override int GetHashCode()
		{
			// Every instance hashes to the same value, matching Equals for any field values, at
			// the cost of slow hashed lookups.
			return 0;
		}

		/// <summary>
		/// Equals
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}

			// The exact runtime type is compared, so a derived instance is never treated as this
			// type and goes to base.Equals instead.
			Boolean isInstanceOfThisType = (obj.GetType() == typeof(FirmwarePackageInfoV1));

			if (isInstanceOfThisType == true)
			{
				FirmwarePackageInfoV1 item = (FirmwarePackageInfoV1)obj;
				if (this.mLastVersion.Equals(item.mLastVersion) == false)
				{
					return false;
				}
				if (this.mCurrentVersion.Equals(item.mCurrentVersion) == false)
				{
					return false;
				}
				if (this.mLoadCompleted.Equals(item.mLoadCompleted) == false)
				{
					return false;
				}
				if (this.mLoadStarted.Equals(item.mLoadStarted) == false)
				{
					return false;
				}
				if (this.mComment.Equals(item.mComment) == false)
				{
					return false;
				}

				return true;
			}
			else
			{
				return base.Equals(obj);
			}

		}

		/// <summary>
		/// Equals operator
		/// </summary>
		public static bool operator ==(FirmwarePackageInfoV1 a, FirmwarePackageInfoV1 b)
		{
			// The casts to object avoid calling this operator again inside itself.
			if ((object)a == null)
			{
				if ((object)b == null)
				{
					return true;
				}
				return false;
			}
			return a.Equals(b);
		}

		/// <summary>
		/// Not Equals operator
		/// </summary>
		public static bool operator !=(FirmwarePackageInfoV1 a, FirmwarePackageInfoV1 b)
		{
			return (!(a == b));
		}

		/// <summary>
		/// This methods makes this variable type parse itself from a binary stream
		/// </summary>
		/// <param name="reader">the binary reader to parse the variable from</param>
		/// <param name="count">the length of the binary data</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				// Wire order is last version, current version, completed time, started time,
				// comment. The completed time comes before the started time, so keep that order
				// and do not follow the property order.
				Globals.UnPack(reader, out mLastVersion);
				Globals.UnPack(reader, out mCurrentVersion);
				Globals.UnPack(reader, out mLoadCompleted);
				Globals.UnPack(reader, out mLoadStarted);
				Globals.UnPack(reader, out mComment);

				// Complete is set only after all five fields unpack. If any read throws, the
				// status becomes Failed and the exception is passed on.
				Parsed = ParsedStatus.Complete;
			}
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
