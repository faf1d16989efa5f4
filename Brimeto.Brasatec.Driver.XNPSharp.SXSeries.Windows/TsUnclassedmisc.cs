/*
 * Defines the message classes for a device protocol: requests, responses, events derived from
 * DeviceEventFromServer, and one variable. Each message is identified by a Func_InterfaceId and a
 * per-interface code. Interface 50 covers the bank messages and FlagVariable, and interface 48
 * covers tracking, measuring and status. Each class returns fixed constants from its identity
 * overrides. Where a class overrides both ToBinaryStream and ParseBinaryStream, the two handle the
 * same fields in the same order, so a payload written by one reads back through the other. Parsing
 * records its outcome in the inherited Parsed property: Complete once all fields are read, or
 * Failed just before the exception is rethrown.
 */
using Types = Brimeto.Types;

namespace DeviceMessages
{

/// <summary>
/// Response with an empty payload for CopyFwBank on interface 50. Its code, 49, differs from the
/// code 1 that both GetActiveBank messages on the same interface use.
/// </summary>
[Types.Response]
class CopyFwBankResponse : Types.Devices.DeviceResponse<CopyFwBankResponse>
{
public const byte CopyFwBankCode = 49;

public CopyFwBankResponse()
{
}

	/// <summary>
	/// The DefaultValue(false) attribute matches what the getter returns. System.ComponentModel
	/// consumers, such as property grids, read it to treat false as the unchanged value.
	/// </summary>
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override byte Func_Id
	{
		get {
			return CopyFwBankCode; }
	}
	public override string Func_Name
	{
		get {
			return "CopyFwBank"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 50; }
	}
	public override Types.TU16 DefaultTimeOut
	{
		get {
			// Returns zero, converted from ushort to the TU16 wrapper through an explicit cast.
			// Every request and response type in this file returns this same zero.
			return (Types.TU16)(ushort)0; }
	}
	/// <summary>
	/// Writes nothing, because this response has no fields, so its payload is zero bytes long.
	/// </summary>
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
	}
	/// <summary>
	/// Reads no bytes and only marks the message Complete. The try/catch has the same shape as in
	/// the field-carrying messages, where a failed read sets Failed and then rethrows with a bare
	/// throw, which keeps the original stack trace.
	/// </summary>
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Request for the active bank on interface 50, with no payload. GetActiveBankResponse uses the
/// same code and interface; only the Request or Response attribute and the base class differ
/// between the pair.
/// </summary>
[Types.Request]
class GetActiveBankRequest : Types.Devices.DeviceRequest<GetActiveBankRequest>
{
/// <summary>
/// Code 1 is also used by MeasureRequest and TrackingEvent; those two sit on interface 48 rather
/// than 50.
/// </summary>
public const byte GetActiveBankCode = 1;

public GetActiveBankRequest()
{
}

	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override byte Func_Id
	{
		get {
			return GetActiveBankCode; }
	}
	public override string Func_Name
	{
		get {
			return "GetActiveBank"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 50; }
	}
	public override Types.TU16 DefaultTimeOut
	{
		get {
			return (Types.TU16)(ushort)0; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
	}
	/// <summary>
	/// Reads no bytes and marks the request Complete, since there are no fields to fill.
	/// </summary>
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Response to GetActiveBank whose whole payload is one TU8 bank value.
/// </summary>
[Types.Response]
class GetActiveBankResponse : Types.Devices.DeviceResponse<GetActiveBankResponse>
{
/// <summary>
/// The default constructor sets this to a fresh TU8, so ToBinaryStream has an object to encode even
/// when no value was assigned.
/// </summary>
Types.TU8 activeBank;
public const byte GetActiveBankResponseCode = 1;

public GetActiveBankResponse()
{
	activeBank = new Types.TU8();
}

	/// <summary>
	/// Stores the given reference as is; setting ActiveBank later replaces it.
	/// </summary>
	public GetActiveBankResponse(Types.TU8 bank)
	{
		this.activeBank = bank;
	}
	public Types.TU8 ActiveBank
	{
		get {
			return activeBank; }
		set {
			activeBank = value; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override byte Func_Id
	{
		get {
			return GetActiveBankResponseCode; }
	}
	public override string Func_Name
	{
		get {
			return "GetActiveBank"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 50; }
	}
	public override Types.TU16 DefaultTimeOut
	{
		get {
			return (Types.TU16)(ushort)0; }
	}
	/// <summary>
	/// Writes only activeBank, cast to DeviceValueType so the value's own ToBinaryStream encodes
	/// it. The catch only rethrows; Parsed is left alone because this path writes and does not
	/// parse.
	/// </summary>
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
		try
		{
			((Types.Devices.DeviceValueType)activeBank).ToBinaryStream(writer);
			return;
		}
		catch (System.Exception __unused__)
		{
			throw;
		}
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			// UnPack assigns a new value through the out parameter, so whatever activeBank held
			// before parsing is replaced, not filled in.
			Types.Globals.UnPack(reader, out activeBank);
			// Reached only after UnPack returns; if UnPack throws, the catch sets Failed instead.
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Variable on interface 50 holding a single TBool, serialized as that value and nothing else.
/// </summary>
[Types.Variable]
class FlagVariable : Types.Devices.VariableType
{
/// <summary>
/// The default constructor builds this as new TBool(true), so a new FlagVariable starts with the
/// flag set.
/// </summary>
Types.TBool _mActiveBank;
/// <summary>
/// 12801 is 0x3201 in hex: its high byte, 0x32, equals 50, the Func_InterfaceId returned below, and
/// its low byte is 1.
/// </summary>
public const ushort FlagVariableId = 12801;

public FlagVariable()
{
	_mActiveBank = new Types.TBool(true);
}

	public FlagVariable(Types.TBool value)
	{
		_mActiveBank = value;
	}
	public Types.TBool Value
	{
		get {
			return _mActiveBank; }
		set {
			_mActiveBank = value; }
	}
	public override ushort Variable_Id
	{
		get {
			return FlagVariableId; }
	}
	public override ushort Category
	{
		get {
			return 0x4; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 50; }
	}
	/// <summary>
	/// Returns 0 for every instance, which keeps equal objects at equal hashes as Equals requires.
	/// In a Dictionary or HashSet, all FlagVariable keys therefore share one bucket and are told
	/// apart by Equals alone.
	/// </summary>
	public override int GetHashCode()
	{
		
		return (int)0;
	}
	/// <summary>
	/// Compares the TBool values only when obj is exactly FlagVariable. A subclass instance or an
	/// unrelated type falls through to base.Equals, and null gives false.
	/// </summary>
	public override bool Equals(object obj)
	{
		if (obj == null)
		{
			return false;
		}
		if (obj.GetType() != typeof(FlagVariable))
		{
			return base.Equals(obj);
		}
		return _mActiveBank.Equals(((FlagVariable)obj)._mActiveBank);
	}
	/// <summary>
	/// The casts to object make the null checks use reference comparison instead of calling this
	/// operator again. Two nulls give true, a null a gives false, and otherwise a.Equals(b)
	/// decides, which returns false when only b is null.
	/// </summary>
	public static bool operator ==(FlagVariable a, FlagVariable b)
	{
		if ((object)a == null && (object)b == null)
		{
			return true;
		}
		if ((object)a == null)
		{
			return false;
		}
		return a.Equals((object)b);
	}
	/// <summary>
	/// Defined as the negation of ==, so the two operators never disagree for the same pair.
	/// </summary>
	public static bool operator !=(FlagVariable a, FlagVariable b)
	{
		return !(a == b);
	}
	/// <summary>
	/// Casts to DeviceValueType so the TBool encodes itself; no id or length is written before it.
	/// </summary>
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
		try
		{
			((Types.Devices.DeviceValueType)_mActiveBank).ToBinaryStream(writer);
			return;
		}
		catch (System.Exception __unused__)
		{
			throw;
		}
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			// UnPack assigns a newly read TBool, replacing the instance set by the constructor or
			// by Value.
			Types.Globals.UnPack(reader, out _mActiveBank);
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Event on interface 48 with code 2, carrying one SurveyObservation. MeasureUpdateEvent carries
/// the same type with the same encoding, so the two payloads differ only in Func_Id.
/// </summary>
[Types.DeviceEvent]
class MeasureCompleteEvent : Types.Devices.DeviceEventFromServer<MeasureCompleteEvent>
{
/// <summary>
/// The default constructor sets a new SurveyObservation. The other constructor and the MeasureData
/// setter store whatever reference they are given.
/// </summary>
SurveyObservation measureData;
public const byte MeasureCompleteCode = 2;

public MeasureCompleteEvent()
{
	measureData = new SurveyObservation();
}

	public MeasureCompleteEvent(SurveyObservation measureData)
	{
		this.measureData = measureData;
	}
	public SurveyObservation MeasureData
	{
		get {
			return measureData; }
		set {
			measureData = value; }
	}
	public override byte Func_Id
	{
		get {
			return MeasureCompleteCode; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override string Func_Name
	{
		get {
			return "MeasureComplete"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
		try
		{
			// Hands the whole payload to SurveyObservation.ToBinaryStream, with nothing written
			// before or after it.
			measureData.ToBinaryStream(writer);
			return;
		}
		catch (System.Exception __unused__)
		{
			throw;
		}
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			// UnPack reads a SurveyObservation from the reader and assigns it to measureData
			// through the out parameter.
			Types.Globals.UnPack(reader, out measureData);
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Event on interface 48 with code 1, carrying one TiltReading that is written and read as the
/// entire payload.
/// </summary>
[Types.DeviceEvent]
class TrackingEvent : Types.Devices.DeviceEventFromServer<TrackingEvent>
{
TiltReading trackingData;
public const byte TrackingCode = 1;

public TrackingEvent()
{
	// Created here so a default-constructed event can be serialized without first setting
	// TrackingData.
	trackingData = new TiltReading();
}

	public TrackingEvent(TiltReading data)
	{
		this.trackingData = data;
	}
	public TiltReading TrackingData
	{
		get {
			return trackingData; }
		set {
			trackingData = value; }
	}
	public override byte Func_Id
	{
		get {
			return TrackingCode; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override string Func_Name
	{
		get {
			return "Tracking"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
		try
		{
			trackingData.ToBinaryStream(writer);
			return;
		}
		catch (System.Exception __unused__)
		{
			throw;
		}
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			// The read TiltReading replaces trackingData; Parsed becomes Complete only after
			// UnPack returns.
			Types.Globals.UnPack(reader, out trackingData);
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Event with code 3 and the same layout as MeasureCompleteEvent; here the property exposing the
/// observation is named MeasureUpdateValue.
/// </summary>
[Types.DeviceEvent]
class MeasureUpdateEvent : Types.Devices.DeviceEventFromServer<MeasureUpdateEvent>
{
SurveyObservation measureData;
public const byte MeasureUpdateCode = 3;

public MeasureUpdateEvent()
{
	measureData = new SurveyObservation();
}

	public MeasureUpdateEvent(SurveyObservation measureData)
	{
		this.measureData = measureData;
	}
	public SurveyObservation MeasureUpdateValue
	{
		get {
			return measureData; }
		set {
			measureData = value; }
	}
	public override byte Func_Id
	{
		get {
			return MeasureUpdateCode; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override string Func_Name
	{
		get {
			return "MeasureUpdate"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
		try
		{
			// Writes the observation alone, exactly as MeasureCompleteEvent does.
			measureData.ToBinaryStream(writer);
			return;
		}
		catch (System.Exception __unused__)
		{
			throw;
		}
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			Types.Globals.UnPack(reader, out measureData);
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Event on interface 48 with code 4 and no payload. Code 4 is also StopTrackingRequest's code on
/// the same interface; only the base class and attribute differ.
/// </summary>
[Types.DeviceEvent]
class TurnToCompleteEvent : Types.Devices.DeviceEventFromServer<TurnToCompleteEvent>
{
public const byte TurnToCompleteCode = 4;

public TurnToCompleteEvent()
{
}

	public override byte Func_Id
	{
		get {
			return TurnToCompleteCode; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override string Func_Name
	{
		get {
			return "TurnToComplete"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	/// <summary>
	/// Writes nothing.
	/// </summary>
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
	}
	/// <summary>
	/// Reads nothing and sets Complete at once.
	/// </summary>
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Payload-free event on interface 48 with code 5; serialization writes and reads no bytes.
/// </summary>
[Types.DeviceEvent]
class ChangeFaceCompleteEvent : Types.Devices.DeviceEventFromServer<ChangeFaceCompleteEvent>
{
public const byte ChangeFaceCompleteCode = 5;

public ChangeFaceCompleteEvent()
{
}

	public override byte Func_Id
	{
		get {
			return ChangeFaceCompleteCode; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override string Func_Name
	{
		get {
			return "ChangeFaceComplete"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Event with code 6 carrying a TS16 temperature followed by a TU16 air pressure. ImStatusEvent
/// carries the same pair after a leading status field.
/// </summary>
[Types.DeviceEvent]
class InstrumentStatusEvent : Types.Devices.DeviceEventFromServer<InstrumentStatusEvent>
{
Types.TS16 temperature;
Types.TU16 airPressure;
public const byte InstrumentStatusCode = 6;

public InstrumentStatusEvent()
{
	// Both wrappers are created up front so ToBinaryStream can cast and encode them without null
	// fields.
	temperature = new Types.TS16();
	airPressure = new Types.TU16();
}

	public InstrumentStatusEvent(Types.TS16 temperature, Types.TU16 airPressure)
	{
		this.temperature = temperature;
		this.airPressure = airPressure;
	}
	public Types.TS16 Temperature
	{
		get {
			return temperature; }
		set {
			temperature = value; }
	}
	public Types.TU16 AirPressure
	{
		get {
			return airPressure; }
		set {
			airPressure = value; }
	}
	public override byte Func_Id
	{
		get {
			return InstrumentStatusCode; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override string Func_Name
	{
		get {
			return "InstrumentStatus"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	/// <summary>
	/// The wire order is temperature, then airPressure, and any reader of this payload must take
	/// them in that order.
	/// </summary>
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
		try
		{
			((Types.Devices.DeviceValueType)temperature).ToBinaryStream(writer);
			((Types.Devices.DeviceValueType)airPressure).ToBinaryStream(writer);
			return;
		}
		catch (System.Exception __unused__)
		{
			throw;
		}
	}
}

/// <summary>
/// Payload-free event on interface 48 with code 7.
/// </summary>
[Types.DeviceEvent]
class JoystickTurnCompleteEvent : Types.Devices.DeviceEventFromServer<JoystickTurnCompleteEvent>
{
public const byte JoystickTurnCompleteCode = 7;

public JoystickTurnCompleteEvent()
{
}

	public override byte Func_Id
	{
		get {
			return JoystickTurnCompleteCode; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override string Func_Name
	{
		get {
			return "JoystickTurnComplete"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
	}
	/// <summary>
	/// Reads nothing and marks the event Complete.
	/// </summary>
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Event with code 10 whose payload is one TiltMeasurement.
/// </summary>
[Types.DeviceEvent]
class BubbleTiltUpdateEvent : Types.Devices.DeviceEventFromServer<BubbleTiltUpdateEvent>
{
TiltMeasurement bubbleTilt;
public const byte BubbleTiltUpdateCode = 10;

public BubbleTiltUpdateEvent()
{
	bubbleTilt = new TiltMeasurement();
}

	public BubbleTiltUpdateEvent(TiltMeasurement bubbleTilt)
	{
		this.bubbleTilt = bubbleTilt;
	}
	public TiltMeasurement BubbleTilt
	{
		get {
			return bubbleTilt; }
		set {
			bubbleTilt = value; }
	}
	public override byte Func_Id
	{
		get {
			return BubbleTiltUpdateCode; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override string Func_Name
	{
		get {
			return "BubbleTiltUpdate"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
		try
		{
			// Delegates the entire payload to TiltMeasurement.ToBinaryStream.
			bubbleTilt.ToBinaryStream(writer);
			return;
		}
		catch (System.Exception __unused__)
		{
			throw;
		}
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			// UnPack assigns a newly read TiltMeasurement, replacing the one from the constructor.
			Types.Globals.UnPack(reader, out bubbleTilt);
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Event with code 8 whose payload is one TrunnionSighting, exposed as Offset.
/// </summary>
[Types.DeviceEvent]
class TiltCalibrationCompleteEvent : Types.Devices.DeviceEventFromServer<TiltCalibrationCompleteEvent>
{
TrunnionSighting offset;
public const byte TiltCalibrationCompleteCode = 8;

public TiltCalibrationCompleteEvent()
{
	offset = new TrunnionSighting();
}

	public TiltCalibrationCompleteEvent(TrunnionSighting offset)
	{
		this.offset = offset;
	}
	public TrunnionSighting Offset
	{
		get {
			return offset; }
		set {
			offset = value; }
	}
	public override byte Func_Id
	{
		get {
			return TiltCalibrationCompleteCode; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override string Func_Name
	{
		get {
			return "TiltCalibrationComplete"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
		try
		{
			// Delegates the entire payload to TrunnionSighting.ToBinaryStream.
			offset.ToBinaryStream(writer);
			return;
		}
		catch (System.Exception __unused__)
		{
			throw;
		}
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			// The read TrunnionSighting replaces offset before Parsed is set to Complete.
			Types.Globals.UnPack(reader, out offset);
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Event with code 9: a status of type lv, then a TS16 temperature, then a TU16 air pressure.
/// </summary>
[Types.DeviceEvent]
class ImStatusEvent : Types.Devices.DeviceEventFromServer<ImStatusEvent>
{
lv status;
Types.TS16 Temp;
Types.TU16 Air;
public const byte ImStatusEventCode = 9;

public ImStatusEvent()
{
	// Default values: status is lv.Success, and both wrappers are new so the event can be
	// serialized at once.
	status = lv.Success;
	Temp = new Types.TS16();
	Air = new Types.TU16();
}

	public ImStatusEvent(lv status, Types.TS16 temperature, Types.TU16 airPressure)
	{
		this.status = status;
		this.Temp = temperature;
		this.Air = airPressure;
	}
	public lv Status
	{
		get {
			return status; }
		set {
			status = value; }
	}
	public Types.TS16 Temperature
	{
		get {
			return Temp; }
		set {
			Temp = value; }
	}
	public Types.TU16 AirPressure
	{
		get {
			return Air; }
		set {
			Air = value; }
	}
	public override byte Func_Id
	{
		get {
			return ImStatusEventCode; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override string Func_Name
	{
		get {
			return "ImStatusEvent"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	/// <summary>
	/// The field order is status, Temp, Air, and ParseBinaryStream reads them in exactly this
	/// order. Reordering either method alone would shift every later field.
	/// </summary>
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
		try
		{
			Types.Devices.CalrivoSerializeRoot.WriteEnum<lv>(status, writer);
			((Types.Devices.DeviceValueType)Temp).ToBinaryStream(writer);
			((Types.Devices.DeviceValueType)Air).ToBinaryStream(writer);
			return;
		}
		catch (System.Exception __unused__)
		{
			throw;
		}
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			// The value from ReadEnum is cast to lv before it is stored. Temp and Air are then
			// unpacked in write order.
			status = (lv)Types.Devices.CalrivoSerializeRoot.ReadEnum<lv>(reader);
			Types.Globals.UnPack(reader, out Temp);
			Types.Globals.UnPack(reader, out Air);
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Request on interface 48 with code 3. Its payload is two values encoded with
/// CalrivoSerializeRoot.WriteEnum: the output rate first, then the tracking mode.
/// </summary>
[Types.Request]
class StartTrackingRequest : Types.Devices.DeviceRequest<StartTrackingRequest>
{
OutputRate outputRate;
TrackingMode2 mode;
public const byte StartTrackingRequestCode = 3;

public StartTrackingRequest()
{
	// Defaults are mode_10_100Hz and mode_laserPoint, sent when the caller changes neither
	// property.
	outputRate = OutputRate.mode_10_100Hz;
	mode = TrackingMode2.mode_laserPoint;
}

	public StartTrackingRequest(OutputRate outputRate, TrackingMode2 mode)
	{
		this.outputRate = outputRate;
		this.mode = mode;
	}
	public OutputRate OutputRate
	{
		get {
			return outputRate; }
		set {
			outputRate = value; }
	}
	public TrackingMode2 Mode
	{
		get {
			return mode; }
		set {
			mode = value; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override byte Func_Id
	{
		get {
			return StartTrackingRequestCode; }
	}
	public override string Func_Name
	{
		get {
			return "StartTracking"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override Types.TU16 DefaultTimeOut
	{
		get {
			return (Types.TU16)(ushort)0; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
		try
		{
			// The output rate is written first; ParseBinaryStream relies on this order.
			Types.Devices.CalrivoSerializeRoot.WriteEnum<OutputRate>(outputRate, writer);
			Types.Devices.CalrivoSerializeRoot.WriteEnum<TrackingMode2>(mode, writer);
			return;
		}
		catch (System.Exception __unused__)
		{
			throw;
		}
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			// Reads in the same order as ToBinaryStream, output rate then mode, and casts each
			// result back to its type.
			outputRate = (OutputRate)Types.Devices.CalrivoSerializeRoot.ReadEnum<OutputRate>(reader);
			mode = (TrackingMode2)Types.Devices.CalrivoSerializeRoot.ReadEnum<TrackingMode2>(reader);
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Response to StartTracking with code 3 and no payload.
/// </summary>
[Types.Response]
class StartTrackingResponse : Types.Devices.DeviceResponse<StartTrackingResponse>
{
public const byte StartTrackingResponseCode = 3;

public StartTrackingResponse()
{
}

	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override byte Func_Id
	{
		get {
			return StartTrackingResponseCode; }
	}
	public override string Func_Name
	{
		get {
			return "StartTracking"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override Types.TU16 DefaultTimeOut
	{
		get {
			return (Types.TU16)(ushort)0; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			// No bytes are read; the response only records that parsing finished.
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Request on interface 48 with code 1. Its payload is a MeasureMode written with WriteEnum,
/// followed directly by a DistanceDeviation that encodes itself.
/// </summary>
[Types.Request]
class MeasureRequest : Types.Devices.DeviceRequest<MeasureRequest>
{
MeasureMode mode;
DistanceDeviation stdDev;
public const byte MeasureRequestCode = 1;

public MeasureRequest()
{
	// Defaults are mode_auto and a fresh DistanceDeviation, so stdDev is set before ToBinaryStream
	// calls into it.
	mode = MeasureMode.mode_auto;
	stdDev = new DistanceDeviation();
}

	public MeasureRequest(MeasureMode mode, DistanceDeviation stdDev)
	{
		this.mode = mode;
		this.stdDev = stdDev;
	}
	/// <summary>
	/// The property and its type share the name MeasureMode. C# still resolves
	/// MeasureMode.mode_auto in the constructor to the type's member, so renaming either one needs
	/// care.
	/// </summary>
	public MeasureMode MeasureMode
	{
		get {
			return mode; }
		set {
			mode = value; }
	}
	public DistanceDeviation StdDev
	{
		get {
			return stdDev; }
		set {
			stdDev = value; }
	}
	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override byte Func_Id
	{
		get {
			return MeasureRequestCode; }
	}
	public override string Func_Name
	{
		get {
			return "Measure"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override Types.TU16 DefaultTimeOut
	{
		get {
			return (Types.TU16)(ushort)0; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
		try
		{
			Types.Devices.CalrivoSerializeRoot.WriteEnum<MeasureMode>(mode, writer);
			// stdDev follows the mode with no separator or length field.
			stdDev.ToBinaryStream(writer);
			return;
		}
		catch (System.Exception __unused__)
		{
			throw;
		}
	}
}

/// <summary>
/// Response to Measure with code 1 on interface 48 and no payload.
/// </summary>
[Types.Response]
class MeasureResponse : Types.Devices.DeviceResponse<MeasureResponse>
{
public const byte MeasureResponseCode = 1;

public MeasureResponse()
{
}

	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override byte Func_Id
	{
		get {
			return MeasureResponseCode; }
	}
	public override string Func_Name
	{
		get {
			return "Measure"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override Types.TU16 DefaultTimeOut
	{
		get {
			return (Types.TU16)(ushort)0; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			// Only records Complete; there is nothing to read.
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Request on interface 48 with code 4 and no payload.
/// </summary>
[Types.Request]
class StopTrackingRequest : Types.Devices.DeviceRequest<StopTrackingRequest>
{
public const byte StopTrackingRequestCode = 4;

public StopTrackingRequest()
{
}

	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override byte Func_Id
	{
		get {
			return StopTrackingRequestCode; }
	}
	public override string Func_Name
	{
		get {
			return "StopTracking"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override Types.TU16 DefaultTimeOut
	{
		get {
			return (Types.TU16)(ushort)0; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			// Marks the request Complete without touching the reader.
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

/// <summary>
/// Response to StopTracking with code 4 and no payload.
/// </summary>
[Types.Response]
class StopTrackingResponse : Types.Devices.DeviceResponse<StopTrackingResponse>
{
public const byte StopTrackingResponseCode = 4;

public StopTrackingResponse()
{
}

	[System.ComponentModel.DefaultValue(false)]
	public override bool IsInternal
	{
		get {
			return false; }
	}
	public override byte Func_Id
	{
		get {
			return StopTrackingResponseCode; }
	}
	public override string Func_Name
	{
		get {
			return "StopTracking"; }
	}
	public override byte Func_InterfaceId
	{
		get {
			return 48; }
	}
	public override Types.TU16 DefaultTimeOut
	{
		get {
			return (Types.TU16)(ushort)0; }
	}
	public override void ToBinaryStream(System.IO.BinaryWriter writer)
	{
		
	}
	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
	{
		
		try
		{
			// Only sets Complete; the catch sets Failed and rethrows if that assignment itself
			// throws.
			Parsed = Types.ParsedStatus.Complete;
			return;
		}
		catch (System.Exception __unused__)
		{
			Parsed = Types.ParsedStatus.Failed;
			throw;
		}
	}
}

}
