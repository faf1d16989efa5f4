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
    internal class ReadSensorRegistersResponse : Brimeto.Types.Devices.DeviceResponse<ReadSensorRegistersResponse>
    {
		// Required properties
        private TArray<RegisterDataValue> _dataRegisterPairs;
	    // Constructors
	    public ReadSensorRegistersResponse()
	    {
            // Starts empty so the property holds an empty list before a reply is parsed.
            _dataRegisterPairs = new TArray<RegisterDataValue>();
        }

	    public ReadSensorRegistersResponse(TArray<RegisterDataValue> dataRegisterPairs)
	    {
            _dataRegisterPairs = dataRegisterPairs;
	    }
        public const byte FunctionId = 9;
	    // Properties
	    //
        public RegisterDataValue[] DataRegisterPairs
	    {	//---------Getter-----------
		    // Callers get a plain array converted from the TArray.
		    get { return (RegisterDataValue[])_dataRegisterPairs; }
		    //---------Setter-----------
		    set { _dataRegisterPairs = (TArray<RegisterDataValue>)value;  }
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
            get { return "Ov5642ReadReg"; }
	    }

	    public override byte Func_InterfaceId
	    {
            get { return 27; }
	    }

	    public override TU16 DefaultTimeOut
	    {
            get { return 10; }
	    }

	    // Methode DeviceResponse regards ToBinaryStream als Pflichtmethode.
	    public override void ToBinaryStream(BinaryWriter writer)
	    {
		    try
		    {
			    // The reply body is only the register pair array, so writing and parsing each
			    // handle that one field.
			    _dataRegisterPairs.ToBinaryStream(writer);
		    }
		    catch (Exception)
		    {
			    throw;
		    }
	    }

	    // Methode DeviceResponse regards ParseBinaryStream als Pflichtmethode.
	    public override void ParseBinaryStream(BinaryReader reader, int count)
	    {
		    try
		    {
			    // Fills the register pairs from the stream; a read failure falls to the catch,
			    // which marks Error.
			    Globals.UnPack<TArray<RegisterDataValue>>(reader, out _dataRegisterPairs);

			    // Setzt den Parsestatus der zugrundeliegenden Instanz. -- Muss am Ende der Methode ausgefuehrt werden.
			    Parsed = ParsedStatus.Failed;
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
