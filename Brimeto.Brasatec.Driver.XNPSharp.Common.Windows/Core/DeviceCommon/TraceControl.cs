/*
 * Defines the paired request and response messages for a device's trace control functions:
 * stopping a task, reading trace settings and per-channel bit descriptions, fetching and clearing
 * locally stored trace, storing and clearing trace start settings, setting client bounce mode and
 * fetching service log entries. Each class reports a fixed identity (Id, Func_Name,
 * Func_InterfaceId) and a DefaultTimeOut, and moves its payload fields to and from a binary
 * stream. ToBinaryStream writes the fields in declaration order through TU16/TU32/TArray
 * serializers and CalrivoSerializeRoot's enum writer. ParseBinaryStream reads them back in that
 * same order with Globals.UnPack, then marks Parsed as Complete, or as Failed before rethrowing.
 */
namespace Brimeto.Core.DeviceCommon {
  using System;
  using System.IO;
  using Brimeto.Types;
  using Brimeto.Types.Devices;
  
  /// <summary>
  /// Asks the device to stop one task, identified by a task type plus a handle. The request and
  /// Stop_Response share Id 217 and the name "Stop".
  /// </summary>
  [Request()]
  internal class Stop_Request : DeviceRequest<Stop_Request> {
    
    /// <summary>
    /// Keep this equal to Stop_Response.Id so the two classes describe the same function.
    /// </summary>
    public const byte Id = 217;
    
    private TaskType _taskType;
    
    private TU32 _taskHandle;
    
    /// <summary>
    /// The task type starts as the enum's zero value, (TaskType)0, which need not be a named
    /// member. The handle starts as a fresh TU32, so ToBinaryStream never meets a null field after
    /// default construction.
    /// </summary>
    public Stop_Request() {
      _taskType = ((TaskType)(0));
      _taskHandle = new TU32();
    }
    
    public Stop_Request(TaskType taskType, TU32 taskHandle) {
      _taskType = taskType;
      _taskHandle = taskHandle;
    }
    
    public TaskType TaskType {
      get {
        return _taskType;
      }
      set {
        _taskType = value;
      }
    }
    
    public TU32 TaskHandle {
      get {
        return _taskHandle;
      }
      set {
        _taskHandle = value;
      }
    }
    
    /// <summary>
    /// Always false whatever the instance holds; the DefaultValue attribute tells
    /// System.ComponentModel consumers that false is the default, so this value is never reported
    /// as changed.
    /// </summary>
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "Stop";
      }
    }
    
    /// <summary>
    /// Every request and response in this file returns 2 here, so all of these functions sit under
    /// the same interface id.
    /// </summary>
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    /// <summary>
    /// Default timeout of 2 in the unit DeviceRequest uses. Stop_Response returns the same value,
    /// so both halves of the pair agree.
    /// </summary>
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    /// <summary>
    /// The wire layout is the task type first, written through CalrivoSerializeRoot.WriteEnum, then
    /// the handle in its own TU32 encoding; anything decoding this body must read them in that
    /// order. The catch only rethrows with throw;, so the exception keeps its original stack trace.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter @writer) {
      try {
        CalrivoSerializeRoot.WriteEnum<TaskType>(this._taskType, writer);
        this._taskHandle.ToBinaryStream(writer);
      }
      catch (Exception) {
        throw;
      }
    }
  }
  
  [Response()]
  internal class Stop_Response : DeviceResponse<Stop_Response> {
    
    public const byte Id = 217;
    
    /// <summary>
    /// Stop_Response carries no fields, so the reply works as a bare acknowledgement.
    /// </summary>
    public Stop_Response() {
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "Stop";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    /// <summary>
    /// Writes nothing, because the response body is empty.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter @writer) {
    }
    
    /// <summary>
    /// Reads no bytes and leaves the reader position as it was, so Parsed becomes Complete whatever
    /// the stream holds.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// Takes no arguments; the settings come back in ReadTraceSettings_Response, which shares Id 220.
  /// </summary>
  [Request()]
  internal class ReadTraceSettings_Request : DeviceRequest<ReadTraceSettings_Request> {
    
    public const byte Id = 220;
    
    public ReadTraceSettings_Request() {
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "ReadTraceSettings";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    public override void ToBinaryStream(BinaryWriter @writer) {
    }
    
    /// <summary>
    /// With no fields, parsing only marks the message Complete.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// Holds the device's reply to ReadTraceSettings: one TraceChannelSetting entry per element of
  /// the list.
  /// </summary>
  [Response()]
  internal class ReadTraceSettings_Response : DeviceResponse<ReadTraceSettings_Response> {
    
    public const byte Id = 220;
    
    /// <summary>
    /// The default constructor sets an empty TArray rather than null, so serializing a freshly
    /// built response writes an empty list instead of failing.
    /// </summary>
    private TArray<TraceChannelSetting> _traceChannelSettingList;
    
    public ReadTraceSettings_Response() {
      _traceChannelSettingList = new TArray<TraceChannelSetting>();
    }
    
    public ReadTraceSettings_Response(TArray<TraceChannelSetting> traceChannelSettingList) {
      _traceChannelSettingList = traceChannelSettingList;
    }
    
    /// <summary>
    /// Converts between TArray and a plain array through explicit casts that TArray supplies. The
    /// setter replaces the whole list; it does not merge with the old one.
    /// </summary>
    public TraceChannelSetting[] TraceChannelSettingList {
      get {
        return ((TraceChannelSetting[])(_traceChannelSettingList));
      }
      set {
        _traceChannelSettingList = ((TArray<TraceChannelSetting>)(value));
      }
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "ReadTraceSettings";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    /// <summary>
    /// The list serializes itself. ParseBinaryStream reads it back with Globals.UnPack into the
    /// same TArray type, so both directions rely on one TArray format.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter @writer) {
      try {
        this._traceChannelSettingList.ToBinaryStream(writer);
      }
      catch (Exception) {
        throw;
      }
    }
    
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        // UnPack assigns the field through its out parameter. Parsed is set to Complete only after
        // UnPack returns normally.
        Brimeto.Types.Globals.UnPack(reader, out _traceChannelSettingList);
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        // Setting Failed before rethrowing lets a caller that catches the exception still see from
        // Parsed that this response is not usable.
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// Asks for the bit descriptions of one trace channel, given as a single TU16. Unlike the Stop
  /// request, it implements both ToBinaryStream and ParseBinaryStream, so one instance can be
  /// written and read back.
  /// </summary>
  [Request()]
  internal class TraceMaskBitInformation_Request : DeviceRequest<TraceMaskBitInformation_Request> {
    
    public const byte Id = 237;
    
    private TU16 _traceChannel;
    
    public TraceMaskBitInformation_Request() {
      // A fresh TU16 keeps the channel non-null for serialization after default construction.
      _traceChannel = new TU16();
    }
    
    public TraceMaskBitInformation_Request(TU16 traceChannel) {
      _traceChannel = traceChannel;
    }
    
    public TU16 TraceChannel {
      get {
        return _traceChannel;
      }
      set {
        _traceChannel = value;
      }
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "TraceMaskBitInformation";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    /// <summary>
    /// The whole body is the channel value in TU16 encoding. ParseBinaryStream reads exactly that
    /// one value back.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter @writer) {
      try {
        this._traceChannel.ToBinaryStream(writer);
      }
      catch (Exception) {
        throw;
      }
    }
    
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        Brimeto.Types.Globals.UnPack(reader, out _traceChannel);
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  [Response()]
  internal class TraceMaskBitInformation_Response : DeviceResponse<TraceMaskBitInformation_Response> {
    
    public const byte Id = 237;
    
    /// <summary>
    /// Filled from the device reply. The public property exposes it as BitDescriptionList despite
    /// the field's name.
    /// </summary>
    private TArray<TraceBitInformation> _traceChannelBitDescriptionList;
    
    public TraceMaskBitInformation_Response() {
      _traceChannelBitDescriptionList = new TArray<TraceBitInformation>();
    }
    
    /// <summary>
    /// Stores the given list reference directly; the constructor does not check it for null.
    /// </summary>
    public TraceMaskBitInformation_Response(TArray<TraceBitInformation> bitDescriptionList) {
      _traceChannelBitDescriptionList = bitDescriptionList;
    }
    
    public TraceBitInformation[] BitDescriptionList {
      get {
        return ((TraceBitInformation[])(_traceChannelBitDescriptionList));
      }
      set {
        _traceChannelBitDescriptionList = ((TArray<TraceBitInformation>)(value));
      }
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "TraceMaskBitInformation";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    /// <summary>
    /// Writes only the description list, the same single field that ParseBinaryStream unpacks.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter @writer) {
      try {
        this._traceChannelBitDescriptionList.ToBinaryStream(writer);
      }
      catch (Exception) {
        throw;
      }
    }
    
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        Brimeto.Types.Globals.UnPack(reader, out _traceChannelBitDescriptionList);
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// Requests stored trace between two indexes, optionally narrowed by a list of TraceCodeWindow
  /// filters. The reply, with the same Id 218, reports how many trace events result.
  /// </summary>
  [Request()]
  internal class SendLocallyStoredTrace_Request : DeviceRequest<SendLocallyStoredTrace_Request> {
    
    public const byte Id = 218;
    
    private TU32 _startIndex;
    
    private TU32 _stopIndex;
    
    /// <summary>
    /// Defaults to an empty filter list, so a request built with the parameterless constructor
    /// still holds three non-null fields.
    /// </summary>
    private TArray<TraceCodeWindow> _tracecodefilterlist;
    
    public SendLocallyStoredTrace_Request() {
      _startIndex = new TU32();
      _stopIndex = new TU32();
      _tracecodefilterlist = new TArray<TraceCodeWindow>();
    }
    
    /// <summary>
    /// Stores the arguments as given. No order between startIndex and stopIndex is enforced here.
    /// </summary>
    public SendLocallyStoredTrace_Request(TU32 startIndex, TU32 stopIndex, TArray<TraceCodeWindow> traceCodeFilterList) {
      _startIndex = startIndex;
      _stopIndex = stopIndex;
      _tracecodefilterlist = traceCodeFilterList;
    }
    
    public TU32 StartIndex {
      get {
        return _startIndex;
      }
      set {
        _startIndex = value;
      }
    }
    
    public TU32 StopIndex {
      get {
        return _stopIndex;
      }
      set {
        _stopIndex = value;
      }
    }
    
    /// <summary>
    /// Converts between the array and the TArray form with TArray's explicit casts. Assigning a new
    /// array replaces the previous filter list.
    /// </summary>
    public TraceCodeWindow[] TraceCodeFilterList {
      get {
        return ((TraceCodeWindow[])(_tracecodefilterlist));
      }
      set {
        _tracecodefilterlist = ((TArray<TraceCodeWindow>)(value));
      }
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "SendLocallyStoredTrace";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    /// <summary>
    /// Returns 100 where every other function in this file returns 2, and
    /// SendLocallyStoredTrace_Response matches it.
    /// </summary>
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(100)));
      }
    }
    
    /// <summary>
    /// Reads start index, then stop index, then the filter list. A body written as start 10, stop
    /// 50 and an empty list fills _startIndex with 10, _stopIndex with 50 and _tracecodefilterlist
    /// with an empty TArray. If the first two reads succeed and the third throws, Parsed ends up
    /// Failed.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        Brimeto.Types.Globals.UnPack(reader, out _startIndex);
        Brimeto.Types.Globals.UnPack(reader, out _stopIndex);
        Brimeto.Types.Globals.UnPack(reader, out _tracecodefilterlist);
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// Reply to SendLocallyStoredTrace; the only payload is a TU32 event count.
  /// </summary>
  [Response()]
  internal class SendLocallyStoredTrace_Response : DeviceResponse<SendLocallyStoredTrace_Response> {
    
    public const byte Id = 218;
    
    private TU32 _numberOfTraceEvents;
    
    public SendLocallyStoredTrace_Response() {
      _numberOfTraceEvents = new TU32();
    }
    
    public SendLocallyStoredTrace_Response(TU32 numberOfTraceEvents) {
      _numberOfTraceEvents = numberOfTraceEvents;
    }
    
    public TU32 NumberOfTraceEvents {
      get {
        return _numberOfTraceEvents;
      }
      set {
        _numberOfTraceEvents = value;
      }
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "SendLocallyStoredTrace";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    /// <summary>
    /// Kept at 100 to match SendLocallyStoredTrace_Request.
    /// </summary>
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(100)));
      }
    }
    
    /// <summary>
    /// The body is just the TU32 count. ParseBinaryStream reads it back in that same single step.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter @writer) {
      try {
        this._numberOfTraceEvents.ToBinaryStream(writer);
      }
      catch (Exception) {
        throw;
      }
    }
    
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        // A count of zero unpacks like any other value. Parsed is marked Complete once the TU32 is
        // read.
        Brimeto.Types.Globals.UnPack(reader, out _numberOfTraceEvents);
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// Clears the locally stored trace and carries no arguments. ClearLocallyStoredTrace_Response,
  /// with Id 219, is equally empty.
  /// </summary>
  [Request()]
  internal class ClearLocallyStoredTrace_Request : DeviceRequest<ClearLocallyStoredTrace_Request> {
    
    public const byte Id = 219;
    
    public ClearLocallyStoredTrace_Request() {
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "ClearLocallyStoredTrace";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    public override void ToBinaryStream(BinaryWriter @writer) {
    }
    
    /// <summary>
    /// No fields to read, so only the status changes.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// An empty acknowledgement for ClearLocallyStoredTrace.
  /// </summary>
  [Response()]
  internal class ClearLocallyStoredTrace_Response : DeviceResponse<ClearLocallyStoredTrace_Response> {
    
    public const byte Id = 219;
    
    public ClearLocallyStoredTrace_Response() {
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "ClearLocallyStoredTrace";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    public override void ToBinaryStream(BinaryWriter @writer) {
    }
    
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// Sends a list of TraceStoreStartSetting entries. The field, the constructor parameter
  /// (maskSetting) and the property (MaskSetting) all name that same list.
  /// </summary>
  [Request()]
  internal class StoreTraceStartSettings_Request : DeviceRequest<StoreTraceStartSettings_Request> {
    
    public const byte Id = 221;
    
    private TArray<TraceStoreStartSetting> _traceStoreStartSettingList;
    
    /// <summary>
    /// An empty TArray default lets an unset request serialize as an empty list.
    /// </summary>
    public StoreTraceStartSettings_Request() {
      _traceStoreStartSettingList = new TArray<TraceStoreStartSetting>();
    }
    
    public StoreTraceStartSettings_Request(TArray<TraceStoreStartSetting> maskSetting) {
      _traceStoreStartSettingList = maskSetting;
    }
    
    /// <summary>
    /// Explicit casts to and from TArray; the setter swaps in the new list whole.
    /// </summary>
    public TraceStoreStartSetting[] MaskSetting {
      get {
        return ((TraceStoreStartSetting[])(_traceStoreStartSettingList));
      }
      set {
        _traceStoreStartSettingList = ((TArray<TraceStoreStartSetting>)(value));
      }
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "StoreTraceStartSettings";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    /// <summary>
    /// Writes only the settings list; ParseBinaryStream unpacks the same single list.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter @writer) {
      try {
        this._traceStoreStartSettingList.ToBinaryStream(writer);
      }
      catch (Exception) {
        throw;
      }
    }
    
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        Brimeto.Types.Globals.UnPack(reader, out _traceStoreStartSettingList);
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// Acknowledges StoreTraceStartSettings, with Id 221 and no payload.
  /// </summary>
  [Response()]
  internal class StoreTraceStartSettings_Response : DeviceResponse<StoreTraceStartSettings_Response> {
    
    public const byte Id = 221;
    
    public StoreTraceStartSettings_Response() {
    }

    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }

    public override byte Func_Id {
      get {
        return Id;
      }
    }

    public override string Func_Name {
      get {
        return "StoreTraceStartSettings";
      }
    }

    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }

    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }

    public override void ToBinaryStream(BinaryWriter @writer) {
    }

    /// <summary>
    /// Nothing to read, so the response is marked Complete at once.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// Clears stored trace settings with no payload; the matching response uses Id 222.
  /// </summary>
  [Request()]
  internal class ClearStoredTraceSettings_Request : DeviceRequest<ClearStoredTraceSettings_Request> {
    
    public const byte Id = 222;
    
    public ClearStoredTraceSettings_Request() {
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "ClearStoredTraceSettings";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    public override void ToBinaryStream(BinaryWriter @writer) {
    }
    
    /// <summary>
    /// With no fields, parsing only records Complete.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// An empty acknowledgement for ClearStoredTraceSettings.
  /// </summary>
  [Response()]
  internal class ClearStoredTraceSettings_Response : DeviceResponse<ClearStoredTraceSettings_Response> {
    
    public const byte Id = 222;
    
    public ClearStoredTraceSettings_Response() {
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "ClearStoredTraceSettings";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    public override void ToBinaryStream(BinaryWriter @writer) {
    }
    
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// Sets the client bounce mode with a mode and a TU32 timeout. Its Id is 1, far below the 2xx
  /// trace ids, yet it reports the same interface id 2.
  /// </summary>
  [Request()]
  internal class SetClientBounceMode_Request : DeviceRequest<SetClientBounceMode_Request> {
    
    public const byte Id = 1;
    
    private BounceMode _mode;
    
    /// <summary>
    /// Part of the message body. It is separate from DefaultTimeOut, which is a fixed per-function
    /// value and is not sent by ToBinaryStream.
    /// </summary>
    private TU32 _timeout;
    
    public SetClientBounceMode_Request() {
      // The mode starts at (BounceMode)0 and the timeout at a fresh TU32, so default construction
      // leaves both fields serializable.
      _mode = ((BounceMode)(0));
      _timeout = new TU32();
    }
    
    public SetClientBounceMode_Request(BounceMode mode, TU32 timeOut) {
      _mode = mode;
      _timeout = timeOut;
    }
    
    public BounceMode Mode {
      get {
        return this._mode;
      }
      set {
        this._mode = value;
      }
    }
    
    public TU32 TimeOut {
      get {
        return this._timeout;
      }
      set {
        this._timeout = value;
      }
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "SetClientBounceMode";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    /// <summary>
    /// The mode goes first through WriteEnum, then the timeout in TU32 encoding. ParseBinaryStream
    /// reads them in that same order.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter @writer) {
      try {
        CalrivoSerializeRoot.WriteEnum<BounceMode>(this._mode, writer);
        this._timeout.ToBinaryStream(writer);
      }
      catch (Exception) {
        throw;
      }
    }
    
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        // ReadEnum's result is cast to BounceMode and must come before the timeout to match the
        // write order. Swapping these two lines would misread every body.
        this._mode = ((BounceMode)(CalrivoSerializeRoot.ReadEnum<BounceMode>(reader)));
        Brimeto.Types.Globals.UnPack(reader, out _timeout);
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// Acknowledges SetClientBounceMode, with Id 1 and no payload.
  /// </summary>
  [Response()]
  internal class SetClientBounceMode_Response : DeviceResponse<SetClientBounceMode_Response> {
    
    public const byte Id = 1;
    
    public SetClientBounceMode_Response() {
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "SetClientBounceMode";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    public override void ToBinaryStream(BinaryWriter @writer) {
    }
    
    /// <summary>
    /// Marks the empty reply Complete without reading anything.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
  
  /// <summary>
  /// Asks for service log entries between a start and a stop index, with Id 2. Only the request
  /// half of this function appears in this file.
  /// </summary>
  [Request()]
  internal class SendServiceLogEntries_Request : DeviceRequest<SendServiceLogEntries_Request> {
    
    public const byte Id = 2;
    
    private TU32 _startIndex;
    
    private TU32 _stopIndex;
    
    /// <summary>
    /// Both indexes start as fresh TU32 values, so a default-built request serializes without null
    /// fields.
    /// </summary>
    public SendServiceLogEntries_Request() {
      _startIndex = new TU32();
      _stopIndex = new TU32();
    }
    
    /// <summary>
    /// Takes the indexes as given; their order is not checked.
    /// </summary>
    public SendServiceLogEntries_Request(TU32 startIndex, TU32 stopIndex) {
      _startIndex = startIndex;
      _stopIndex = stopIndex;
    }
    
    public TU32 StartIndex {
      get {
        return _startIndex;
      }
      set {
        _startIndex = value;
      }
    }
    
    public TU32 StopIndex {
      get {
        return _stopIndex;
      }
      set {
        _stopIndex = value;
      }
    }
    
    [System.ComponentModel.DefaultValueAttribute(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }
    
    public override byte Func_Id {
      get {
        return Id;
      }
    }
    
    public override string Func_Name {
      get {
        return "SendServiceLogEntries";
      }
    }
    
    public override byte Func_InterfaceId {
      get {
        return 2;
      }
    }
    
    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)((ushort)(2)));
      }
    }
    
    /// <summary>
    /// Writes start, then stop. For StartIndex 5 and StopIndex 9, the body is the TU32 encoding of
    /// 5 followed by that of 9.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter @writer) {
      try {
        this._startIndex.ToBinaryStream(writer);
        this._stopIndex.ToBinaryStream(writer);
      }
      catch (Exception) {
        throw;
      }
    }
    
    /// <summary>
    /// Mirrors the write order: the first TU32 goes into _startIndex and the second into
    /// _stopIndex. Parsed becomes Complete only after both are read.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        Brimeto.Types.Globals.UnPack(reader, out _startIndex);
        Brimeto.Types.Globals.UnPack(reader, out _stopIndex);
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception) {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
}
