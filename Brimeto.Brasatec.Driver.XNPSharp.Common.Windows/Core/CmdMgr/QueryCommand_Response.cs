/*
 * Reads the QueryCommand response for function id 3 on interface 251, with a default timeout of 3.
 * The stream holds a command id, a QueryStatus and a Payload, read in that order. Parsed becomes
 * Complete after all three reads succeed, or Failed if any read throws. Only parsing is overridden
 * here; ToBinaryStream is left to the base class.
 */
using System;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.CmdMgr {
  [Response]
  internal class QueryCommand_Response : DeviceResponse<QueryCommand_Response>
  {
    #region Variables
    private TU32 m_commandId;
    private QueryStatus m_status;
    private Payload m_payload;
    #endregion

    #region Constructors
    /// <summary>
    /// Starts with a new TU32, QueryStatus.None and a new Payload, so the properties return objects
    /// before any parse.
    /// </summary>
    public QueryCommand_Response()
    {
        m_commandId = new TU32();
        m_status = QueryStatus.None;
        m_payload = new Payload();
    }
    public QueryCommand_Response(TU32 commandId, QueryStatus status, Payload payload)
    {
        m_commandId = commandId;
        m_status = status;
        m_payload = payload;
    }
    #endregion


    #region Properties
    public TU32 CommandId
    {
        get
        {
            return this.m_commandId;
        }
        set
        {
            m_commandId = value;
        }
    }

    public QueryStatus Status
    {
        get
        {
            return this.m_status;
        }
        set
        {
            m_status = value;
        }
    }

    public Payload Payload
    {
        get
        {
            return this.m_payload;
        }
        set
        {
            m_payload = value;
        }
    }

    #endregion

    #region IandO
    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try 
	        {
                Globals.UnPack(reader, out m_commandId);
                // ReadEnum's result is cast to QueryStatus. This read has to sit between the
                // command id and the payload to match the stream order.
                m_status = (QueryStatus)CalrivoSerializeRoot.ReadEnum<QueryStatus>(reader);
                Globals.UnPack(reader, out m_payload);
                Parsed=ParsedStatus.Complete;
 	        }
	        catch (Exception) 
	        {
                // Failed is recorded before rethrowing, and fields read before the failure keep
                // their new values.
                Parsed=ParsedStatus.Failed;
                throw;
	        }
	    }

        #endregion 
    #region Header
                public override byte Func_Id { get { return Id; } }
    public const byte Id = 3;

            [DefaultValue(false)]
            public override bool IsInternal
            {
	            get {return false; }
            }

        
        public override string Func_Name { get { return "QueryCommand"; } }
        
        public override byte Func_InterfaceId { get { return (byte)251; } }
        
public override TU16 DefaultTimeOut { get { return (TU16)3;}}
        #endregion
}
}
