/*
 * Sends function 4, "CaptureImage", to the device. It carries the camera to use, a TSyncTime time
 * stamp, a brightness value, a sharpness value and a white balance value taken from the Phase
 * enum. CaptureImageResponse shares id 4 and carries back the file name, the file area and the
 * acquisition settings.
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
    internal class CaptureImageRequest : Brimeto.Types.Devices.DeviceRequest<CaptureImageRequest>
    {
        private Sensor _cameraId;
        private TSyncTime _timeStamp;
        private TS16 _brightness;
        private TU16 _sharpness;
        private Phase _whiteBalanceType;
        // Constructors
        public const byte FunctionId = 4;
        /// <summary>
        /// Without arguments the request targets Sensor.None, with zero brightness and sharpness, a
        /// newly constructed time stamp and Phase.Phase1.
        /// </summary>
        public CaptureImageRequest()
        {
            _cameraId = Sensor.None;
            _timeStamp = new TSyncTime();
            _brightness = new TS16(0);
            _sharpness = new TU16(0);
            _whiteBalanceType = Phase.Phase1;
        }

        public CaptureImageRequest(Sensor cameraId, TSyncTime timeStamp, TS16 brightness, TU16 sharpness, Phase whiteBalanceType)
        {
            _cameraId = cameraId;
            _timeStamp = timeStamp;
            _brightness = brightness;
            _sharpness = sharpness;
            _whiteBalanceType = whiteBalanceType;
        }

        // Properties
        public Sensor CameraId
        {
            get { return _cameraId; }
            set { _cameraId = value;  }
        }
    
        public TSyncTime TimeStamp
        {
            get { return _timeStamp; }
            set { _timeStamp = value;  }
        }
    
        public TS16 Brightness
        {
            get { return _brightness; }
            set { _brightness = value;  }
        }
    
        public TU16 Sharpness
        {
            get { return _sharpness; }
            set { _sharpness = value;  }
        }
    
        public Phase WhiteBalanceType
        {
            get { return _whiteBalanceType; }
            set { _whiteBalanceType = value;  }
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
            get { return "CaptureImage"; }
	    }

	    public override byte Func_InterfaceId
	    {
            get { return 27; }
	    }

	    public override TU16 DefaultTimeOut
	    {
            // The default is 60, against 10 for CaptureImageAuto and 2 for ZoomVideo, so a caller
            // relying on the default waits longest for this function.
            get { return 60; }
	    }

	    // Methode DeviceRequest regards ToBinaryStream als Pflichtmethode.
	    public override void ToBinaryStream(BinaryWriter writer)
	    {
		    try
		    {
			    // The fields go onto the stream as camera, time stamp, brightness, sharpness and
			    // white balance, which is also the order of the full constructor's parameters.
			    Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<Sensor>(_cameraId, writer);
			    _timeStamp.ToBinaryStream(writer);
			    _brightness.ToBinaryStream(writer);
			    _sharpness.ToBinaryStream(writer);
			    // The white balance value goes through WriteEnum, like the camera id, while the
			    // three middle fields each serialize themselves.
			    Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<Phase>(_whiteBalanceType, writer);
		    }
		    catch (Exception)
		    {
			    throw;
		    }
	    }
    } 
}
