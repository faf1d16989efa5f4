using System;
using System.IO;
using System.ComponentModel;

using Brimeto.Types;
using Brimeto.Core.CommonTypes;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    //MessageClass
    [Obsolete]
    [RequestAttribute]
    internal class WriteSensorRegistersRequest : Brimeto.Types.Devices.DeviceRequest<WriteSensorRegistersRequest>
    {
        private TArray<RegisterDataValue> _dataRegisterPairs;
        private Sensor _cameraId;
        // Constructors
        public const byte FunctionId = 8;
        public WriteSensorRegistersRequest()
        {
            // Starts with an empty register list, so a request sent without setting pairs writes
            // an empty array.
            _dataRegisterPairs = new TArray<RegisterDataValue>();
            _cameraId = Sensor.None;
        }

        public WriteSensorRegistersRequest(TArray<RegisterDataValue> dataRegisterPairs, Sensor cameraId)
        {
            _dataRegisterPairs = dataRegisterPairs;
            _cameraId = cameraId;
        }

        // Properties
        public RegisterDataValue[] DataRegisterPairs
        {
            // Casts between the plain array and TArray, so callers work with RegisterDataValue
            // arrays while serialization uses TArray.
            get { return (RegisterDataValue[])_dataRegisterPairs; }
            set { _dataRegisterPairs = (TArray<RegisterDataValue>)value;  }
        }
        public Sensor CameraId
        {
            get { return _cameraId; }
            set { _cameraId = value;  }
        }
    

        // Methode DeviceRequest regards IsInternal als Pflichtmethode.
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

	    // Methode DeviceRequest regards Func_ID als Pflichtmethode.
		public override byte Func_Id
	    {
		    get { return FunctionId;}
	    }

	    // Methode DeviceRequest regards Func_Name als Pflichtmethode.
	    public override string Func_Name
	    {
            get { return "Ov5642WriteReg"; }
	    }

	    public override byte Func_InterfaceId
	    {
            get { return 27; }
	    }

	    public override TU16 DefaultTimeOut
	    {
            get { return 10; }
	    }

	    // Methode DeviceRequest regards ToBinaryStream als Pflichtmethode.
	    public override void ToBinaryStream(BinaryWriter writer)
	    {
		    try
		    {
			    // The register pair array is written before the camera id, and parsing reads it
			    // first too.
			    _dataRegisterPairs.ToBinaryStream(writer);
			    Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<Sensor>(_cameraId, writer);
		    }
		    catch (Exception)
		    {
			    throw;
		    }
	    }

        // Methode DeviceRequest regards ParseBinaryStream als Pflichtmethode.
	    public override void ParseBinaryStream(BinaryReader reader, int count)
	    {
		    try
		    {
			    // Reads the array in the form TArray writes it, then the trailing camera id enum.
			    Globals.UnPack<TArray<RegisterDataValue>>(reader, out _dataRegisterPairs);
			    _cameraId = (Sensor) Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<Sensor>(reader);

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
