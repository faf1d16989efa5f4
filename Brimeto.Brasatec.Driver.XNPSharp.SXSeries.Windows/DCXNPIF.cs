/*
 * Defines the binary messages of interface 19: one event type, RuntimeDataEvent, derived from
 * DeviceEventFromServer, and request/response pairs for SetRuntimeDataEventRate, Reset,
 * DeleteActiveFlashAreaAndReset, StartFlashRw, ClearFlashSectors, WriteFlash and ReadFlash (plus a
 * ReadFlash request). Each class reports a function id, a name string and the interface id 19, and
 * each request and its response return the same id and the same name. Payload fields are written
 * one after another by ToBinaryStream, and where ParseBinaryStream is overridden it reads them
 * back in that same order through Globals.UnPack. It then marks the message Complete, or marks it
 * Failed and rethrows. Classes without fields write nothing and parse to Complete without touching
 * the reader.
 */
namespace DeviceMessages
{
    using Brimeto.Types;
    using Brimeto.Types.Devices;
    using System;
    using System.IO;
    
    
    /// <summary>
    /// Event whose payload is fourteen values: thirteen TU32 fields and one TD32 (idleRate). Their
    /// order in ToBinaryStream and ParseBinaryStream is the wire layout, so both methods must stay
    /// in step. Reordering the field declarations alone changes nothing on the wire; reordering the
    /// calls in either method does.
    /// </summary>
    [DeviceEvent]
    internal class RuntimeDataEvent : DeviceEventFromServer<RuntimeDataEvent>
    {
        
        /// <summary>
        /// First value on the wire. Each field is set by the constructors, replaced wholesale by
        /// ParseBinaryStream through an out argument, and exposed unchanged by the matching
        /// property.
        /// </summary>
        private TU32 msp;
        
        /// <summary>
        /// Second value on the wire, written and read right after msp.
        /// </summary>
        private TU32 psp;
        
        /// <summary>
        /// Third value on the wire. The six heap fields that start here are written and read back
        /// to back, in declaration order.
        /// </summary>
        private TU32 heapSize;
        
        private TU32 heapCurrentAllocatedSize;
        
        private TU32 heapMaxAllocatedSize;
        
        private TU32 heapCurrentAllocatedCount;
        
        private TU32 heapMaxAllocatedCount;
        
        /// <summary>
        /// Eighth value on the wire. The four message-count fields, in simple then std order,
        /// follow the heap fields.
        /// </summary>
        private TU32 simpleMsgCurrentCount;
        
        private TU32 simpleMsgMaxCount;
        
        private TU32 stdMsgCurrentCount;
        
        private TU32 stdMsgMaxCount;
        
        /// <summary>
        /// The only TD32 field, twelfth on the wire between stdMsgMaxCount and timersCurrentCount.
        /// ParseBinaryStream reads it with UnPack&lt;TD32&gt; rather than UnPack&lt;TU32&gt;, so
        /// changing its type means changing the field, the property, both constructors and that
        /// call together.
        /// </summary>
        private TD32 idleRate;
        
        /// <summary>
        /// The two timer fields close the payload, so they are the last values read; a short stream
        /// fails here after the other twelve have already been replaced.
        /// </summary>
        private TU32 timersCurrentCount;
        
        private TU32 timersMaxCount;
        
        /// <summary>
        /// Func_Id returns the literal 1 rather than this constant; both currently say 1, and
        /// changing one without the other makes them disagree.
        /// </summary>
        public const byte EventId = 1;
        
        /// <summary>
        /// Gives every field a fresh default instance, so a message built this way holds a value in
        /// each slot before any ParseBinaryStream call or property assignment.
        /// </summary>
        public RuntimeDataEvent()
        {
            this.msp = new TU32();
            this.psp = new TU32();
            this.heapSize = new TU32();
            this.heapCurrentAllocatedSize = new TU32();
            this.heapMaxAllocatedSize = new TU32();
            this.heapCurrentAllocatedCount = new TU32();
            this.heapMaxAllocatedCount = new TU32();
            this.simpleMsgCurrentCount = new TU32();
            this.simpleMsgMaxCount = new TU32();
            this.stdMsgCurrentCount = new TU32();
            this.stdMsgMaxCount = new TU32();
            this.idleRate = new TD32();
            this.timersCurrentCount = new TU32();
            this.timersMaxCount = new TU32();
        }
        
        /// <summary>
        /// Arguments come in wire order. Thirteen of them share the type TU32, so passing two of
        /// them in swapped positions still compiles and sends the values in the wrong slots. The
        /// constructor stores each argument as given, without checking it.
        /// </summary>
        public RuntimeDataEvent(TU32 msp, TU32 psp, TU32 heapSize, TU32 heapCurrentAllocatedSize, TU32 heapMaxAllocatedSize, TU32 heapCurrentAllocatedCnt, TU32 heapMaxAllocatedCnt, TU32 simpleMsgCurrentCnt, TU32 simpleMsgMaxCnt, TU32 stdMsgCurrentCnt, TU32 stdMsgMaxCnt, TD32 idleRate, TU32 timersCurrentCnt, TU32 timersMaxCnt)
        {
            this.msp = msp;
            this.psp = psp;
            this.heapSize = heapSize;
            this.heapCurrentAllocatedSize = heapCurrentAllocatedSize;
            this.heapMaxAllocatedSize = heapMaxAllocatedSize;
            this.heapCurrentAllocatedCount = heapCurrentAllocatedCnt;
            this.heapMaxAllocatedCount = heapMaxAllocatedCnt;
            this.simpleMsgCurrentCount = simpleMsgCurrentCnt;
            this.simpleMsgMaxCount = simpleMsgMaxCnt;
            this.stdMsgCurrentCount = stdMsgCurrentCnt;
            this.stdMsgMaxCount = stdMsgMaxCnt;
            this.idleRate = idleRate;
            this.timersCurrentCount = timersCurrentCnt;
            this.timersMaxCount = timersMaxCnt;
        }
        
        /// <summary>
        /// This property and the ones that follow only read or replace their backing field without
        /// any check. A value set here is what the next ToBinaryStream call writes for that slot.
        /// </summary>
        public TU32 Msp
        {
            get
            {
                return this.msp;
            }
            set
            {
                this.msp = value;
            }
        }
        
        public TU32 Psp
        {
            get
            {
                return this.psp;
            }
            set
            {
                this.psp = value;
            }
        }
        
        public TU32 HeapSize
        {
            get
            {
                return this.heapSize;
            }
            set
            {
                this.heapSize = value;
            }
        }
        
        public TU32 HeapCurrentAllocatedSize
        {
            get
            {
                return this.heapCurrentAllocatedSize;
            }
            set
            {
                this.heapCurrentAllocatedSize = value;
            }
        }
        
        public TU32 HeapMaxAllocatedSize
        {
            get
            {
                return this.heapMaxAllocatedSize;
            }
            set
            {
                this.heapMaxAllocatedSize = value;
            }
        }
        
        public TU32 HeapCurrentAllocatedCount
        {
            get
            {
                return this.heapCurrentAllocatedCount;
            }
            set
            {
                this.heapCurrentAllocatedCount = value;
            }
        }
        
        public TU32 HeapMaxAllocatedCount
        {
            get
            {
                return this.heapMaxAllocatedCount;
            }
            set
            {
                this.heapMaxAllocatedCount = value;
            }
        }
        
        public TU32 SimpleMsgCurrentCount
        {
            get
            {
                return this.simpleMsgCurrentCount;
            }
            set
            {
                this.simpleMsgCurrentCount = value;
            }
        }
        
        public TU32 SimpleMsgMaxCount
        {
            get
            {
                return this.simpleMsgMaxCount;
            }
            set
            {
                this.simpleMsgMaxCount = value;
            }
        }
        
        public TU32 StdMsgCurrentCount
        {
            get
            {
                return this.stdMsgCurrentCount;
            }
            set
            {
                this.stdMsgCurrentCount = value;
            }
        }
        
        public TU32 StdMsgMaxCount
        {
            get
            {
                return this.stdMsgMaxCount;
            }
            set
            {
                this.stdMsgMaxCount = value;
            }
        }
        
        /// <summary>
        /// Typed TD32, unlike every other property of this event.
        /// </summary>
        public TD32 IdleRate
        {
            get
            {
                return this.idleRate;
            }
            set
            {
                this.idleRate = value;
            }
        }
        
        public TU32 TimersCurrentCount
        {
            get
            {
                return this.timersCurrentCount;
            }
            set
            {
                this.timersCurrentCount = value;
            }
        }
        
        public TU32 TimersMaxCount
        {
            get
            {
                return this.timersMaxCount;
            }
            set
            {
                this.timersMaxCount = value;
            }
        }

        /// <summary>
        /// Returns the event number 1 on interface 19; the value matches EventId.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return 1;
            }
        }

        /// <summary>
        /// The DefaultValue attribute holds the same false that the getter returns. Every class
        /// here makes the same override.
        /// </summary>
        [System.ComponentModel.DefaultValue(false)]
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
                return "RuntimeDataEvent";
            }
        }

        /// <summary>
        /// Every message in this namespace returns 19 here; together with Func_Id it distinguishes
        /// this event from the SetRuntimeDataEventRate messages, which also use function id 1.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }
        
        /// <summary>
        /// Writes the fourteen fields in declaration order, each through its own ToBinaryStream.
        /// The catch only rethrows, so any writer exception reaches the caller with its original
        /// stack, and bytes already written stay in the stream.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.msp.ToBinaryStream(writer);
                this.psp.ToBinaryStream(writer);
                this.heapSize.ToBinaryStream(writer);
                this.heapCurrentAllocatedSize.ToBinaryStream(writer);
                this.heapMaxAllocatedSize.ToBinaryStream(writer);
                this.heapCurrentAllocatedCount.ToBinaryStream(writer);
                this.heapMaxAllocatedCount.ToBinaryStream(writer);
                this.simpleMsgCurrentCount.ToBinaryStream(writer);
                this.simpleMsgMaxCount.ToBinaryStream(writer);
                this.stdMsgCurrentCount.ToBinaryStream(writer);
                this.stdMsgMaxCount.ToBinaryStream(writer);
                this.idleRate.ToBinaryStream(writer);
                this.timersCurrentCount.ToBinaryStream(writer);
                this.timersMaxCount.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads exactly fourteen values in the same order ToBinaryStream writes them; the count
        /// argument is not consulted. Parsed becomes Complete only after the last value is read. If
        /// any UnPack throws, Parsed becomes Failed, the exception is rethrown, and the fields read
        /// before the failure keep their new values while the rest keep their old ones.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TU32>(reader, out this.msp);
                Globals.UnPack<TU32>(reader, out this.psp);
                Globals.UnPack<TU32>(reader, out this.heapSize);
                Globals.UnPack<TU32>(reader, out this.heapCurrentAllocatedSize);
                Globals.UnPack<TU32>(reader, out this.heapMaxAllocatedSize);
                Globals.UnPack<TU32>(reader, out this.heapCurrentAllocatedCount);
                Globals.UnPack<TU32>(reader, out this.heapMaxAllocatedCount);
                Globals.UnPack<TU32>(reader, out this.simpleMsgCurrentCount);
                Globals.UnPack<TU32>(reader, out this.simpleMsgMaxCount);
                Globals.UnPack<TU32>(reader, out this.stdMsgCurrentCount);
                Globals.UnPack<TU32>(reader, out this.stdMsgMaxCount);
                Globals.UnPack<TD32>(reader, out this.idleRate);
                Globals.UnPack<TU32>(reader, out this.timersCurrentCount);
                Globals.UnPack<TU32>(reader, out this.timersMaxCount);
                // Reached only when all fourteen reads have succeeded.
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    /// Request whose payload is one TU16, period. It shares function id 1 with RuntimeDataEvent and
    /// is paired with SetRuntimeDataEventRateResponse2 by id and name.
    /// </summary>
    [Request]
    internal class SetRuntimeDataEventRateRequest2 : DeviceRequest<SetRuntimeDataEventRateRequest2>
    {
        
        /// <summary>
        /// The only field of this request; ToBinaryStream writes it alone, so the payload is a
        /// single TU16.
        /// </summary>
        private TU16 period;
        
        public const byte MessageId = 1;
        
        /// <summary>
        /// Starts period as a default TU16 so the request can be written before the value is set.
        /// </summary>
        public SetRuntimeDataEventRateRequest2()
        {
            this.period = new TU16();
        }
        
        public SetRuntimeDataEventRateRequest2(TU16 period)
        {
            this.period = period;
        }
        
        public TU16 Period
        {
            get
            {
                return this.period;
            }
            set
            {
                this.period = value;
            }
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetRuntimeDataEventRate";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        /// <summary>
        /// Returns 0, as every request and response here does except the ClearFlashSectors pair,
        /// which returns 10000.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(0));
            }
        }
        
        /// <summary>
        /// Writes period and nothing else; exceptions from the writer pass through unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.period.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads one TU16 into period and ignores count. On failure period may keep its old value,
        /// Parsed is Failed and the exception propagates.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TU16>(reader, out this.period);
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Response with no payload, matched to SetRuntimeDataEventRateRequest2 by function id 1 and
    /// the name SetRuntimeDataEventRate.
    /// </summary>
    [Response]
    internal class SetRuntimeDataEventRateResponse2 : DeviceResponse<SetRuntimeDataEventRateResponse2>
    {
        
        public const byte MessageId = 1;
        
        public SetRuntimeDataEventRateResponse2()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetRuntimeDataEventRate";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(0));
            }
        }
        
        /// <summary>
        /// Writes no bytes, because the response has no fields.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }
        
        /// <summary>
        /// Consumes nothing from the reader and always ends in Complete. The catch path is reached
        /// only if assigning Parsed itself throws.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    /// Request with no payload, function id 2, paired with ResetResponse by id and name.
    /// </summary>
    [Request]
    internal class ResetRequest : DeviceRequest<ResetRequest>
    {
        
        public const byte MessageId = 2;
        
        public ResetRequest()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "Reset";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(0));
            }
        }
        
        /// <summary>
        /// The Reset request body is empty on the wire, so this writes nothing.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }
        
        /// <summary>
        /// Marks the message Complete without reading, whatever count says.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Empty response for function id 2; parsing it leaves the reader where it was.
    /// </summary>
    [Response]
    internal class ResetResponse : DeviceResponse<ResetResponse>
    {
        
        public const byte MessageId = 2;
        
        public ResetResponse()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "Reset";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(0));
            }
        }
        
        /// <summary>
        /// Writes nothing, since the response has no fields.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }
        
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    /// Request with no payload, function id 3, paired with DeleteActiveFlashAreaAndResetResponse.
    /// </summary>
    [Request]
    internal class DeleteActiveFlashAreaAndResetRequest : DeviceRequest<DeleteActiveFlashAreaAndResetRequest>
    {
        
        public const byte MessageId = 3;
        
        public DeleteActiveFlashAreaAndResetRequest()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "DeleteActiveFlashAreaAndReset";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(0));
            }
        }
        
        /// <summary>
        /// The request carries no fields, so nothing is written.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }
        
        /// <summary>
        /// Sets Parsed to Complete without consuming input.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    /// Empty response for function id 3.
    /// </summary>
    [Response]
    internal class DeleteActiveFlashAreaAndResetResponse : DeviceResponse<DeleteActiveFlashAreaAndResetResponse>
    {
        
        public const byte MessageId = 3;
        
        public DeleteActiveFlashAreaAndResetResponse()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "DeleteActiveFlashAreaAndReset";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(0));
            }
        }
        
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }
        
        /// <summary>
        /// Always completes without reading, the same as the other empty responses in this
        /// namespace.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    /// Request with function id 4 whose payload is a FlashArea value followed by a TBool; paired
    /// with StartFlashRwResponse.
    /// </summary>
    [Request]
    internal class StartFlashRwRequest : DeviceRequest<StartFlashRwRequest>
    {
        
        /// <summary>
        /// Serialized through CalrivoSerializeRoot.WriteEnum, not through a ToBinaryStream method
        /// of its own, so its wire size is whatever that helper writes for FlashArea.
        /// </summary>
        private FlashArea area;
        
        /// <summary>
        /// Second on the wire, right after the area value.
        /// </summary>
        private TBool direction;
        
        public const byte MessageId = 4;
        
        /// <summary>
        /// Defaults area to kFlashAreaCalibration and direction to a default TBool, so an instance
        /// built without arguments targets that area.
        /// </summary>
        public StartFlashRwRequest()
        {
            this.area = FlashArea.kFlashAreaCalibration;
            this.direction = new TBool();
        }
        
        /// <summary>
        /// The parameter is named flashArea but fills area. Both values are stored as given.
        /// </summary>
        public StartFlashRwRequest(FlashArea flashArea, TBool direction)
        {
            this.area = flashArea;
            this.direction = direction;
        }
        
        public FlashArea Area
        {
            get
            {
                return this.area;
            }
            set
            {
                this.area = value;
            }
        }
        
        public TBool Direction
        {
            get
            {
                return this.direction;
            }
            set
            {
                this.direction = value;
            }
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StartFlashRw";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(0));
            }
        }
        
        /// <summary>
        /// Writes area first through the generic enum writer and then direction. A caller that
        /// reads this payload must expect that order.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<FlashArea>(this.area, writer);
                this.direction.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }
    }
    
    /// <summary>
    /// Response with function id 4 whose payload is two TU32 values, maxPacketSizeRw then
    /// maxSizeRw.
    /// </summary>
    [Response]
    internal class StartFlashRwResponse : DeviceResponse<StartFlashRwResponse>
    {
        
        /// <summary>
        /// First TU32 of the response. Both fields share a type, so swapping the two UnPack calls
        /// would exchange their values with no error.
        /// </summary>
        private TU32 maxPacketSizeRw;
        
        /// <summary>
        /// Second TU32 of the response, read after maxPacketSizeRw.
        /// </summary>
        private TU32 maxSizeRw;
        
        public const byte MessageId = 4;
        
        /// <summary>
        /// Both fields start as default TU32 instances until ParseBinaryStream replaces them.
        /// </summary>
        public StartFlashRwResponse()
        {
            this.maxPacketSizeRw = new TU32();
            this.maxSizeRw = new TU32();
        }
        
        public StartFlashRwResponse(TU32 maxPacketSizeRw, TU32 maxSizeRw)
        {
            this.maxPacketSizeRw = maxPacketSizeRw;
            this.maxSizeRw = maxSizeRw;
        }
        
        public TU32 MaxPacketSizeRw
        {
            get
            {
                return this.maxPacketSizeRw;
            }
            set
            {
                this.maxPacketSizeRw = value;
            }
        }
        
        public TU32 MaxSizeRw
        {
            get
            {
                return this.maxSizeRw;
            }
            set
            {
                this.maxSizeRw = value;
            }
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StartFlashRw";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(0));
            }
        }
        
        /// <summary>
        /// Writes the two values in the same order ParseBinaryStream reads them.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.maxPacketSizeRw.ToBinaryStream(writer);
                this.maxSizeRw.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }
        
        /// <summary>
        /// Reads two TU32 values and ignores count. If the second read fails, maxPacketSizeRw
        /// already holds the new value, Parsed is Failed and the exception is rethrown.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TU32>(reader, out this.maxPacketSizeRw);
                Globals.UnPack<TU32>(reader, out this.maxSizeRw);
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    /// Request with no payload, function id 5. Its DefaultTimeOut of 10000 is the only nonzero
    /// timeout among the messages here.
    /// </summary>
    [Request]
    internal class ClearFlashSectorsRequest : DeviceRequest<ClearFlashSectorsRequest>
    {
        
        public const byte MessageId = 5;
        
        public ClearFlashSectorsRequest()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "ClearFlashSectors";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        /// <summary>
        /// 10000 instead of the 0 used elsewhere; the response class returns the same value, so the
        /// two are edited together.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(10000));
            }
        }
        
        /// <summary>
        /// No fields, so nothing is written.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }
        
        /// <summary>
        /// Completes without reading.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Empty response for function id 5, carrying the same 10000 timeout as its request.
    /// </summary>
    [Response]
    internal class ClearFlashSectorsResponse : DeviceResponse<ClearFlashSectorsResponse>
    {
        
        public const byte MessageId = 5;
        
        public ClearFlashSectorsResponse()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "ClearFlashSectors";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(10000));
            }
        }
        
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }
        
        /// <summary>
        /// Always Complete, with no bytes consumed.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    /// Request with function id 6 that holds a TBlob, a base address and a checksum; paired with
    /// WriteFlashResponse.
    /// </summary>
    [Request]
    internal class WriteFlashRequest : DeviceRequest<WriteFlashRequest>
    {
        
        /// <summary>
        /// Byte payload of the request. The parameterless constructor starts it as an empty default
        /// TBlob.
        /// </summary>
        private TBlob data;
        
        /// <summary>
        /// Address field, held as a TU32 alongside the data.
        /// </summary>
        private TU32 baseAddress;
        
        /// <summary>
        /// Checksum value set by the caller; the constructor takes it through the parameter csum.
        /// Nothing in this class computes or checks it against data.
        /// </summary>
        private TU32 checksum;
        
        public const byte MessageId = 6;
        
        /// <summary>
        /// Fills all three fields with default instances so each property returns a value before
        /// assignment.
        /// </summary>
        public WriteFlashRequest()
        {
            this.data = new TBlob();
            this.baseAddress = new TU32();
            this.checksum = new TU32();
        }
        
        /// <summary>
        /// Stores the three arguments as given. Checksum is not derived from data here, so the
        /// caller must supply a matching value.
        /// </summary>
        public WriteFlashRequest(TBlob data, TU32 baseAddress, TU32 csum)
        {
            this.data = data;
            this.baseAddress = baseAddress;
            this.checksum = csum;
        }
        
        public TBlob Data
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
        
        public TU32 BaseAddress
        {
            get
            {
                return this.baseAddress;
            }
            set
            {
                this.baseAddress = value;
            }
        }
        
        public TU32 Checksum
        {
            get
            {
                return this.checksum;
            }
            set
            {
                this.checksum = value;
            }
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "WriteFlash";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(0));
            }
        }
    }

    /// <summary>
    /// Response for function id 6 with no payload.
    /// </summary>
    [Response]
    internal class WriteFlashResponse : DeviceResponse<WriteFlashResponse>
    {
        
        public const byte MessageId = 6;
        
        public WriteFlashResponse()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "WriteFlash";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(0));
            }
        }
        
        /// <summary>
        /// Writes nothing.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }
        
        /// <summary>
        /// Completes without touching the reader.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    /// Request with function id 7 whose payload is two TU32 values, baseAddress then readLength.
    /// </summary>
    [Request]
    internal class ReadFlashRequest : DeviceRequest<ReadFlashRequest>
    {
        
        private TU32 baseAddress;
        
        private TU32 readLength;
        
        public const byte MessageId = 7;
        
        /// <summary>
        /// Both values start as default TU32 instances.
        /// </summary>
        public ReadFlashRequest()
        {
            this.baseAddress = new TU32();
            this.readLength = new TU32();
        }
        
        /// <summary>
        /// Arguments are in wire order: the address first, then the length.
        /// </summary>
        public ReadFlashRequest(TU32 baseAddress, TU32 readLength)
        {
            this.baseAddress = baseAddress;
            this.readLength = readLength;
        }
        
        public TU32 BaseAddress
        {
            get
            {
                return this.baseAddress;
            }
            set
            {
                this.baseAddress = value;
            }
        }
        
        public TU32 ReadLength
        {
            get
            {
                return this.readLength;
            }
            set
            {
                this.readLength = value;
            }
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "ReadFlash";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 19;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return ((TU16)(0));
            }
        }
        
        /// <summary>
        /// Writes baseAddress and then readLength. Both are TU32, so swapping the two calls
        /// compiles and exchanges them on the wire; exceptions from the writer pass through
        /// unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.baseAddress.ToBinaryStream(writer);
                this.readLength.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }
    }
}
