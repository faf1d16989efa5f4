using System;
using System.IO;
using System.ComponentModel;

using Brimeto.Types;
using Brimeto.Core.CommonTypes;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    //MessageClass
    [RequestAttribute]
    internal class StopVideoRequest : Brimeto.Types.Devices.DeviceRequest<StopVideoRequest>
    {
        private Sensor _cameraId;
        // Constructors
        public const byte FunctionId = 3;
        public StopVideoRequest()
        {
            // A default-constructed request targets Sensor.None until CameraId is set.
            _cameraId = Sensor.None;
        }

        public StopVideoRequest(Sensor cameraId)
        {
            _cameraId = cameraId;
        }

        // Properties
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
            get { return "StopVideo"; }
	    }

	    public override byte Func_InterfaceId
	    {
            // Every camera message in these files shares interface 27 and is told apart by
            // Func_Id, which must match the FunctionId constant.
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
			    // The payload is only the camera id, written as the Sensor enum, so
			    // ParseBinaryStream must read exactly this one field back.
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
			    // Reads the same single enum that ToBinaryStream writes; any added field must be
			    // appended on both sides in the same order.
			    _cameraId = (Sensor) Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<Sensor>(reader);

			    // Setzt den Parsestatus der zugrundeliegenden Instanz. -- Muss am Ende der Methode ausgefuehrt werden.
			    Parsed = ParsedStatus.Complete;
		    }
		    catch (Exception)
		    {
			    // Setzt den Parsestatus der zugrundeliegenden Instanz. -- Muss am Anfang des catch-Block ausgefuehrt werden.
			    Parsed = ParsedStatus.Failed;
			    // Parsed is set to Error before rethrowing, so a caller that catches the exception
			    // still sees a failed parse.
			    throw;
		    }
	    }
    } 
}
