/*
 * Defines the payloads and events that a device driver exchanges as binary streams: four value
 * types holding angle pairs or laser pointer and lock settings, and five events sent from the
 * server. Each value type writes its fields in a fixed order and reads them back in that same
 * order. TD64 and nested payloads are read through Globals.UnPack, and enums go through
 * CalrivoSerializeRoot. A parse sets the base Parsed status to Complete after the last field, or
 * to Failed before rethrowing any exception. Value types are told apart by Type_Id and compare
 * field by field. The events all share Func_InterfaceId 14 and are told apart by Func_Id; each
 * carries a SurveyObservation, a TiltReading or no payload.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// A pair of TD64 angles identified by Type_Id 3602. ToBinaryStream writes only the two angles,
	/// first then second.
	/// </summary>
	[Data]
	internal class AnglePairValue : DeviceValueType
	{
		private TD64 firstAngle;

		private TD64 secondAngle;

		public const ushort TypeIdentifier = 3602;

		public TD64 FirstAngle
		{
			get
			{
				return this.firstAngle;
			}
			set
			{
				this.firstAngle = value;
			}
		}

		public TD64 SecondAngle
		{
			get
			{
				return this.secondAngle;
			}
			set
			{
				this.secondAngle = value;
			}
		}

		public AnglePairValue()
		{
			// Both angles start at TD64(0.0), so a default instance has definite values to compare
			// and serialize before any parse fills them.
			this.firstAngle = new TD64(0.0);
			this.secondAngle = new TD64(0.0);
		}

		public AnglePairValue(TD64 x, TD64 z)
		{
			// The x argument becomes FirstAngle and the z argument becomes SecondAngle.
			this.firstAngle = x;
			this.secondAngle = z;
		}

		public override ushort Type_Id
		{
			get
			{
				return TypeIdentifier;
			}
		}

		public override int GetHashCode()
		{
			// Every instance hashes to 0, so equal instances always share a hash code as Equals
			// requires; hashed collections tell instances apart only through Equals.
			return 0;
		}

		public override bool Equals(object obj)
		{
			bool flag;

			if (obj != null)
			{
				// Equality demands the exact runtime type, so any other type, including a
				// subclass, is handed to base.Equals.
				if (obj.GetType() != typeof(AnglePairValue))
				{
					flag = base.Equals(obj);
				}
				else
				{
					AnglePairValue other = (AnglePairValue)obj;
					// The angles are compared in order, and the second is checked only when the
					// first matches; for example, (1, 2) against (1, 3) fails on the second
					// comparison.
					if (!this.firstAngle.Equals((object)other.firstAngle))
					{
						flag = false;
					}
					else
					{
						flag = this.secondAngle.Equals((object)other.secondAngle);
					}
				}
			}
			else
			{
				flag = false;
			}

			return flag;
		}

		public static bool operator ==(AnglePairValue left, AnglePairValue right)
		{
			// Casting to object makes this a reference null check, so the operator doesn't call
			// itself. Two nulls are equal and a null left with a non-null right is not. A non-null
			// left defers to Equals, which returns false for a null right.
			if ((object)left == null)
			{
				return (object)right == null;
			}

			return left.Equals((object)right);
		}

		public static bool operator !=(AnglePairValue left, AnglePairValue right)
		{
			return !(left == right);
		}

		/// <summary>
		/// ParseBinaryStream reads the angles in this same order, so swapping the order on either
		/// side transposes the values. The catch rethrows unchanged, so a writer failure reaches
		/// the caller with its original stack.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				(this.firstAngle).ToBinaryStream(writer);
				(this.secondAngle).ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		/// <summary>
		/// The count argument is not consulted; the bytes consumed are fixed by the two TD64 reads.
		/// If the second read throws, firstAngle has already been replaced, Parsed becomes Failed
		/// and the exception still propagates.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack<TD64>(reader, out this.firstAngle);
				Globals.UnPack<TD64>(reader, out this.secondAngle);
				// This is set only after both reads succeed, so Complete means every field came
				// from the stream.
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
namespace DeviceMessages
{
	/// <summary>
	/// A trunnion and a sighting angle held as a TD64 pair and identified by Type_Id 3603.
	/// </summary>
	[Data]
	internal class TrunnionSightingValue : DeviceValueType
	{
		private TD64 trunnion;

		private TD64 sighting;

		public const ushort TypeIdentifier = 3603;

		public TD64 Trunnion
		{
			get
			{
				return this.trunnion;
			}
			set
			{
				this.trunnion = value;
			}
		}

		public TD64 Sighting
		{
			get
			{
				return this.sighting;
			}
			set
			{
				this.sighting = value;
			}
		}

		public TrunnionSightingValue()
		{
			this.trunnion = new TD64();
			this.sighting = new TD64();
		}

		public TrunnionSightingValue(TD64 trunnion, TD64 sighting)
		{
			this.trunnion = trunnion;
			this.sighting = sighting;
		}

		public override ushort Type_Id
		{
			get
			{
				return TypeIdentifier;
			}
		}

		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			bool flag;

			if (obj != null)
			{
				// As in AnglePairValue, the exact type is required, trunnion is compared before
				// sighting, and a null argument gives false.
				if (obj.GetType() != typeof(TrunnionSightingValue))
				{
					flag = base.Equals(obj);
				}
				else
				{
					TrunnionSightingValue other = (TrunnionSightingValue)obj;
					if (!this.trunnion.Equals((object)other.trunnion))
					{
						flag = false;
					}
					else
					{
						flag = this.sighting.Equals((object)other.sighting);
					}
				}
			}
			else
			{
				flag = false;
			}

			return flag;
		}

		public static bool operator ==(TrunnionSightingValue left, TrunnionSightingValue right)
		{
			if ((object)left == null)
			{
				return (object)right == null;
			}

			return left.Equals((object)right);
		}

		public static bool operator !=(TrunnionSightingValue left, TrunnionSightingValue right)
		{
			return !(left == right);
		}

		/// <summary>
		/// Trunnion is written before sighting, so any reader of this value has to take them in
		/// that order.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				(this.trunnion).ToBinaryStream(writer);
				(this.sighting).ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}
	}
}
namespace DeviceMessages
{
	/// <summary>
	/// Two enum settings for the laser pointer, identified by Type_Id 3604; a fresh instance has
	/// both modes Off.
	/// </summary>
	[Data]
	internal class LaserPointerSettings : DeviceValueType
	{
		private LaserPointerPowerMode powerMode;

		private LaserPointerFlashingMode flashingMode;

		public const ushort TypeIdentifier = 3604;

		public LaserPointerPowerMode PowerMode
		{
			get
			{
				return this.powerMode;
			}
			set
			{
				this.powerMode = value;
			}
		}

		public LaserPointerFlashingMode FlashingMode
		{
			get
			{
				return this.flashingMode;
			}
			set
			{
				this.flashingMode = value;
			}
		}

		public LaserPointerSettings()
		{
			this.powerMode = LaserPointerPowerMode.Off;
			this.flashingMode = LaserPointerFlashingMode.Off;
		}

		public LaserPointerSettings(LaserPointerPowerMode laserPointerPowerMode, LaserPointerFlashingMode laserPointerFlashingMode)
		{
			this.powerMode = laserPointerPowerMode;
			this.flashingMode = laserPointerFlashingMode;
		}

		public override ushort Type_Id
		{
			get
			{
				return TypeIdentifier;
			}
		}

		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			bool flag;

			if (obj != null)
			{
				if (obj.GetType() != typeof(LaserPointerSettings))
				{
					flag = base.Equals(obj);
				}
				else
				{
					LaserPointerSettings other = (LaserPointerSettings)obj;
					// Matching power modes are necessary but not enough; flashing mode is compared
					// only once power already agrees.
					if (!this.powerMode.Equals((object)other.powerMode))
					{
						flag = false;
					}
					else
					{
						flag = this.flashingMode.Equals((object)other.flashingMode);
					}
				}
			}
			else
			{
				flag = false;
			}

			return flag;
		}

		public static bool operator ==(LaserPointerSettings left, LaserPointerSettings right)
		{
			if ((object)left == null)
			{
				return (object)right == null;
			}

			return left.Equals((object)right);
		}

		public static bool operator !=(LaserPointerSettings left, LaserPointerSettings right)
		{
			return !(left == right);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Power mode is written before flashing mode, and ParseBinaryStream reads them in
				// that same order; the enum encoding is whatever CalrivoSerializeRoot uses for
				// each enum type.
				CalrivoSerializeRoot.WriteEnum<LaserPointerPowerMode>(this.powerMode, writer);
				CalrivoSerializeRoot.WriteEnum<LaserPointerFlashingMode>(this.flashingMode, writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		/// <summary>
		/// Each enum read replaces its field at once, so a failure on the flashing mode leaves the
		/// new power mode in place while Parsed is marked Failed.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				this.powerMode = (LaserPointerPowerMode)CalrivoSerializeRoot.ReadEnum<LaserPointerPowerMode>(reader);
				this.flashingMode = (LaserPointerFlashingMode)CalrivoSerializeRoot.ReadEnum<LaserPointerFlashingMode>(reader);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
namespace DeviceMessages
{
	/// <summary>
	/// Adds a lock mode in front of the laser pointer power and flashing modes, so the stream order
	/// is lock, power, flashing; identified by Type_Id 3605.
	/// </summary>
	[Data]
	internal class LaserLockSettings : DeviceValueType
	{
		private LockMode lockMode;

		private LaserPointerPowerMode powerMode;

		private LaserPointerFlashingMode flashingMode;

		public const ushort TypeIdentifier = 3605;

		public LockMode LockMode
		{
			get
			{
				return this.lockMode;
			}
			set
			{
				this.lockMode = value;
			}
		}

		public LaserPointerPowerMode PowerMode
		{
			get
			{
				return this.powerMode;
			}
			set
			{
				this.powerMode = value;
			}
		}

		public LaserPointerFlashingMode FlashingMode
		{
			get
			{
				return this.flashingMode;
			}
			set
			{
				this.flashingMode = value;
			}
		}

		public LaserLockSettings()
		{
			// A default instance is Unlocked, with the pointer Off and not flashing.
			this.lockMode = DeviceMessages.LockMode.Unlocked;
			this.powerMode = LaserPointerPowerMode.Off;
			this.flashingMode = LaserPointerFlashingMode.Off;
		}

		public LaserLockSettings(LockMode lockMode, LaserPointerPowerMode laserPointerPowerMode, LaserPointerFlashingMode laserPointerFlashingMode)
		{
			this.lockMode = lockMode;
			this.powerMode = laserPointerPowerMode;
			this.flashingMode = laserPointerFlashingMode;
		}

		public override ushort Type_Id
		{
			get
			{
				return TypeIdentifier;
			}
		}

		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			bool flag;

			if (obj != null)
			{
				if (obj.GetType() != typeof(LaserLockSettings))
				{
					flag = base.Equals(obj);
				}
				else
				{
					LaserLockSettings other = (LaserLockSettings)obj;
					// The three fields are checked in stream order; for example, matching lock and
					// power with a different flashing mode yields false from the last comparison.
					if (!this.lockMode.Equals((object)other.lockMode))
					{
						flag = false;
					}
					else if (!this.powerMode.Equals((object)other.powerMode))
					{
						flag = false;
					}
					else
					{
						flag = this.flashingMode.Equals((object)other.flashingMode);
					}
				}
			}
			else
			{
				flag = false;
			}

			return flag;
		}

		public static bool operator ==(LaserLockSettings left, LaserLockSettings right)
		{
			if ((object)left == null)
			{
				return (object)right == null;
			}

			return left.Equals((object)right);
		}

		public static bool operator !=(LaserLockSettings left, LaserLockSettings right)
		{
			return !(left == right);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Lock mode goes first; ParseBinaryStream reads the three enums in exactly this
				// order.
				CalrivoSerializeRoot.WriteEnum<LockMode>(this.lockMode, writer);
				CalrivoSerializeRoot.WriteEnum<LaserPointerPowerMode>(this.powerMode, writer);
				CalrivoSerializeRoot.WriteEnum<LaserPointerFlashingMode>(this.flashingMode, writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Reads mirror the writer's order. A failure partway leaves the fields already
				// read assigned, sets Parsed to Failed and rethrows.
				this.lockMode = (LockMode)CalrivoSerializeRoot.ReadEnum<LockMode>(reader);
				this.powerMode = (LaserPointerPowerMode)CalrivoSerializeRoot.ReadEnum<LaserPointerPowerMode>(reader);
				this.flashingMode = (LaserPointerFlashingMode)CalrivoSerializeRoot.ReadEnum<LaserPointerFlashingMode>(reader);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
namespace DeviceMessages
{
	/// <summary>
	/// An event with Func_Id 2 whose whole payload is the SurveyObservation's own serialized form.
	/// </summary>
	[DeviceEvent()]
	internal class MeasureCompleteEvent2 : DeviceEventFromServer<MeasureCompleteEvent2>
	{
		private SurveyObservation data;

		public const byte CompleteFunctionId = 2;

		public SurveyObservation Data
		{
			get
			{
				return this.data;
			}
			set
			{
				this.data = value;
			}
		}

		public MeasureCompleteEvent2()
		{
			// Starts with a new SurveyObservation, so ToBinaryStream has an object to call before
			// any parse.
			this.data = new SurveyObservation();
		}

		public MeasureCompleteEvent2(SurveyObservation measureData)
		{
			this.data = measureData;
		}

		public override byte Func_Id
		{
			get
			{
				// This literal repeats CompleteFunctionId, and the two must stay equal for the
				// constant to describe this event.
				return (byte)2;
			}
		}

		[DefaultValue(false)]
		public override bool IsInternal
		{
			get
			{
				return false;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "MeasureComplete";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return (byte)14;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Serialization is delegated entirely to the observation. If Data has been set to
				// null, this call throws a NullReferenceException, which the catch passes on.
				this.data.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// UnPack assigns the field through out, so a parse discards whatever Data held
				// before.
				Globals.UnPack<SurveyObservation>(reader, out this.data);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
namespace DeviceMessages
{
	/// <summary>
	/// A tracking event with Func_Id 1 whose payload is a single TiltReading, serialized by the
	/// reading itself.
	/// </summary>
	[DeviceEvent()]
	internal class TrackingEvent2 : DeviceEventFromServer<TrackingEvent2>
	{
		private TiltReading data;

		public const byte TrackingFunctionId = 1;

		public TiltReading Data
		{
			get
			{
				return this.data;
			}
			set
			{
				this.data = value;
			}
		}

		public TrackingEvent2()
		{
			// A fresh TiltReading gives the writer an object to serialize before any parse.
			this.data = new TiltReading();
		}

		public TrackingEvent2(TiltReading data)
		{
			this.data = data;
		}

		public override byte Func_Id
		{
			get
			{
				return (byte)1;
			}
		}

		[DefaultValue(false)]
		public override bool IsInternal
		{
			get
			{
				return false;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "Tracking";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return (byte)14;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				this.data.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack<TiltReading>(reader, out this.data);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
namespace DeviceMessages
{
	/// <summary>
	/// Same layout and payload type as MeasureCompleteEvent2, but with Func_Id 3 and the name
	/// MeasureUpdate, so a receiver can tell the two apart only by function id.
	/// </summary>
	[DeviceEvent()]
	internal class MeasureUpdateEvent2 : DeviceEventFromServer<MeasureUpdateEvent2>
	{
		private SurveyObservation data;

		public const byte UpdateFunctionId = 3;

		public SurveyObservation Data
		{
			get
			{
				return this.data;
			}
			set
			{
				this.data = value;
			}
		}

		public MeasureUpdateEvent2()
		{
			this.data = new SurveyObservation();
		}

		public MeasureUpdateEvent2(SurveyObservation measureData)
		{
			this.data = measureData;
		}

		public override byte Func_Id
		{
			get
			{
				return (byte)3;
			}
		}

		[DefaultValue(false)]
		public override bool IsInternal
		{
			get
			{
				return false;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "MeasureUpdate";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return (byte)14;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				this.data.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// The observation is replaced wholesale on each parse, as in the complete event.
				Globals.UnPack<SurveyObservation>(reader, out this.data);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
namespace DeviceMessages
{
	/// <summary>
	/// An event with Func_Id 4 that carries no payload.
	/// </summary>
	[DeviceEvent()]
	internal class TurnToCompleteEvent2 : DeviceEventFromServer<TurnToCompleteEvent2>
	{
		public const byte TurnToCompleteId = 4;

		public override byte Func_Id
		{
			get
			{
				return (byte)4;
			}
		}

		[DefaultValue(false)]
		public override bool IsInternal
		{
			get
			{
				return false;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "TurnToComplete";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return (byte)14;
			}
		}

		/// <summary>
		/// Writes nothing, so the serialized form of this event is empty.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Marks the parse Complete without touching the reader; count is ignored, so any
				// bytes present are left unread.
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
namespace DeviceMessages
{
	/// <summary>
	/// Same shape as TurnToCompleteEvent2, with Func_Id 5 and the name ChangeFaceComplete.
	/// </summary>
	[DeviceEvent()]
	internal class ChangeFaceCompleteEvent2 : DeviceEventFromServer<ChangeFaceCompleteEvent2>
	{
		public const byte ChangeFaceCompleteId = 5;

		public override byte Func_Id
		{
			get
			{
				return (byte)5;
			}
		}

		[DefaultValue(false)]
		public override bool IsInternal
		{
			get
			{
				return false;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "ChangeFaceComplete";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return (byte)14;
			}
		}

		/// <summary>
		/// Writes nothing, matching a parse that reads nothing.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
