/*
 * Asks the device, through function 9, "Ov5642ReadReg", to read sensor registers. It sends an
 * array of RegisterDataValue entries followed by the camera id, the same layout
 * WriteSensorRegistersRequest uses for function 8. ReadSensorRegistersResponse shares id 9 and
 * returns an array of the same element type.
 */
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
    internal class ReadSensorRegistersRequest : Brimeto.Types.Devices.DeviceRequest<ReadSensorRegistersRequest>
    {
        private TArray<RegisterDataValue> _dataRegisterPairs;
        private Sensor _cameraId;
        // Constructors
        public const byte FunctionId = 9;
        public ReadSensorRegistersRequest()
        {
            // Starting with an empty TArray rather than null lets ToBinaryStream call
            // _dataRegisterPairs.ToBinaryStream on an instance built without arguments.
            _dataRegisterPairs = new TArray<RegisterDataValue>();
            _cameraId = Sensor.None;
        }

        public ReadSensorRegistersRequest(TArray<RegisterDataValue> dataRegisterPairs, Sensor cameraId)
        {
            _dataRegisterPairs = dataRegisterPairs;
            _cameraId = cameraId;
        }

        // Properties
        public RegisterDataValue[] DataRegisterPairs
        {
            // Callers see a plain array, and the casts here go through conversions that TArray
            // defines, running in one direction on each get and the other on each set.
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

	    // Methode DeviceRequest regards ToBinaryStream als Pflichtmethode.
	    public override void ToBinaryStream(BinaryWriter writer)
	    {
		    try
		    {
			    // The array is written before the camera id, the same order in which
			    // WriteSensorRegistersRequest.ParseBinaryStream reads this layout back.
			    _dataRegisterPairs.ToBinaryStream(writer);
			    Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<Sensor>(_cameraId, writer);
		    }
		    catch (Exception)
		    {
			    throw;
		    }
	    }
    } 
}
