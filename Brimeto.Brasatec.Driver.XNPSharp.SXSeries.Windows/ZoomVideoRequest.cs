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
    internal class ZoomVideoRequest : Brimeto.Types.Devices.DeviceRequest<ZoomVideoRequest>
    {
        private TU32 _zoomFactor;
        private Sensor _cameraId;
        // Constructors
        public const byte FunctionId = 6;
        public ZoomVideoRequest()
        {
            _zoomFactor = new TU32();
            _cameraId = Sensor.None;
        }

        public ZoomVideoRequest(TU32 zoomFactor, Sensor cameraId)
        {
            _zoomFactor = zoomFactor;
            _cameraId = cameraId;
        }

        // Properties
        public TU32 ZoomFactor
        {
            get { return _zoomFactor; }
            set { _zoomFactor = value;  }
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
            get { return "ZoomVideo"; }
	    }

	    public override byte Func_InterfaceId
	    {
            get { return 27; }
	    }

	    public override TU16 DefaultTimeOut
	    {
            // This has a shorter timeout than most camera messages here, 2 against 10 for stop
            // video.
            get { return 2; }
	    }

	    // Methode DeviceRequest regards ToBinaryStream als Pflichtmethode.
	    public override void ToBinaryStream(BinaryWriter writer)
	    {
		    try
		    {
			    // The zoom factor goes first and the camera id second; ParseBinaryStream reads
			    // them in this same order.
			    _zoomFactor.ToBinaryStream(writer);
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
			    // Must stay in step with ToBinaryStream, since the fields carry no tags and a
			    // changed order shifts every later field.
			    Globals.UnPack<TU32>(reader, out _zoomFactor);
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
