using System;
using System.IO;
using System.ComponentModel;

using Brimeto.Types;
using Brimeto.Core.CommonTypes;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Obsolete]
    [ResponseAttribute]
    internal class WriteSensorRegistersResponse : Brimeto.Types.Devices.DeviceResponse<WriteSensorRegistersResponse>
    {
	    // Constructors
        public const byte FunctionId = 8;
        public WriteSensorRegistersResponse()
	    {
	    }

        // Methode DeviceResponse regards IsInternal als Pflichtmethode.
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

	    // Methode DeviceResponse regards Func_ID als Pflichtmethode.
	    public override byte Func_Id
	    {
		    get { return FunctionId;}
	    }

	    // Methode DeviceResponse regards Func_Name als Pflichtmethode.
	    public override string Func_Name
	    {
            get { return "Ov5642WriteReg"; }
	    }

	    public override byte Func_InterfaceId
	    {
            // Interface 27 and function 8 pair this reply with WriteSensorRegistersRequest.
            get { return 27; }
	    }

	    public override TU16 DefaultTimeOut
	    {
            get { return 10; }
	    }

	    // Methode DeviceResponse regards ToBinaryStream als Pflichtmethode.
	    public override void ToBinaryStream(BinaryWriter writer)
	    {
	    }

	    // Methode DeviceResponse regards ParseBinaryStream als Pflichtmethode.
	    public override void ParseBinaryStream(BinaryReader reader, int count)
	    {
		    // The write reply has no body; success is recorded without reading from the stream.
		    try
		    {
			    // Setzt den Parsestatus der zugrundeliegenden Instanz. -- Muss am Ende der Methode ausgefuehrt werden.
			    Parsed = ParsedStatus.Complete;
		    }
		    catch (Exception)
		    {
			    // Setzt den Parsestatus der zugrundeliegenden Instanz. -- Muss am Anfang des catch-Block ausgefuehrt werden.
			    Parsed = ParsedStatus.Failed;
			    throw;
		    }
	    }
    } 
}
