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
    internal class CaptureImageAutoRequest : Brimeto.Types.Devices.DeviceRequest<CaptureImageAutoRequest>
    {
        private Sensor _cameraId;
        // Constructors
        public const byte FunctionId = 11;
        public CaptureImageAutoRequest()
        {
            // Defaults to Sensor.None until a camera is chosen.
            _cameraId = Sensor.None;
        }

        public CaptureImageAutoRequest(Sensor cameraId)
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
            get { return "CaptureImageAuto"; }
	    }

	    public override byte Func_InterfaceId
	    {
            get { return 27; }
	    }

	    public override TU16 DefaultTimeOut
	    {
            // Same timeout as the other ten-second camera messages.
            get { return 10; }
	    }

	    // Methode DeviceRequest regards ToBinaryStream als Pflichtmethode.
	    public override void ToBinaryStream(BinaryWriter writer)
	    {
		    try
		    {
			    // Only the camera id is sent, because the device picks the capture settings itself
			    // and reports them in the reply.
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
			    // Mirrors ToBinaryStream by reading the single Sensor enum.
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
