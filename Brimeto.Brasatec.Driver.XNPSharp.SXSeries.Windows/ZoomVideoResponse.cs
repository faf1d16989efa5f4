using System;
using System.IO;
using System.ComponentModel;

using Brimeto.Types;
using Brimeto.Core.CommonTypes;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [ResponseAttribute]
    internal class ZoomVideoResponse : Brimeto.Types.Devices.DeviceResponse<ZoomVideoResponse>
    {
	    // Constructors
        public const byte FunctionId = 6;
        public ZoomVideoResponse()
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
            get { return "ZoomVideo"; }
	    }

	    public override byte Func_InterfaceId
	    {
            get { return 27; }
	    }

	    public override TU16 DefaultTimeOut
	    {
            // Kept equal to the request timeout so both directions of the exchange use the same
            // limit.
            get { return 2; }
	    }

	    // Methode DeviceResponse regards ToBinaryStream als Pflichtmethode.
	    public override void ToBinaryStream(BinaryWriter writer)
	    {
	    }

	    // Methode DeviceResponse regards ParseBinaryStream als Pflichtmethode.
	    public override void ParseBinaryStream(BinaryReader reader, int count)
	    {
		    // The zoom reply has no body, so parsing only records success.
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
