using System;
using System.IO;
using System.ComponentModel;

using Brimeto.Types;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.FileTransfer;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Obsolete]
    [ResponseAttribute]
    internal class CaptureImageResponse : Brimeto.Types.Devices.DeviceResponse<CaptureImageResponse>
    {
		// Required properties
        private TStringA _imageFileName;
        private FileArea _fileArea;
        private ImageAcquisitionSettings _imgProperties;
	    // Constructors
	    public CaptureImageResponse()
	    {
            _imageFileName = new TStringA();
            // FileArea starts at enum value 0 until parsed.
            _fileArea = (FileArea) 0;
            _imgProperties = new ImageAcquisitionSettings();
        }

	    public CaptureImageResponse(TStringA imageFileName, FileArea fileArea, ImageAcquisitionSettings imgProperties)
	    {
            _imageFileName = imageFileName;
            _fileArea = fileArea;
            _imgProperties = imgProperties;
	    }
        public const byte FunctionId = 4;
	    // Properties
	    //
        public TStringA ImageFileName
	    {	//---------Getter-----------
		    get { return _imageFileName; }
		    //---------Setter-----------
		    set { _imageFileName = value;  }
	    }
    
        public FileArea FileArea
	    {	//---------Getter-----------
		    get { return _fileArea; }
		    //---------Setter-----------
		    set { _fileArea = value;  }
	    }
    
        public ImageAcquisitionSettings ImageProperties
	    {	//---------Getter-----------
		    get { return _imgProperties; }
		    //---------Setter-----------
		    set { _imgProperties = value;  }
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
            get { return "CaptureImage"; }
	    }

	    public override byte Func_InterfaceId
	    {
            get { return 27; }
	    }

	    public override TU16 DefaultTimeOut
	    {
            // Matches the 60-unit timeout of CaptureImageRequest.
            get { return 60; }
	    }

	    // Methode DeviceResponse regards ParseBinaryStream als Pflichtmethode.
	    public override void ParseBinaryStream(BinaryReader reader, int count)
	    {
		    try
		    {
			    // The field order is file name, file area, then acquisition settings; unlike the
			    // auto reply, no exposure settings follow.
			    Globals.UnPack<TStringA>(reader, out _imageFileName);

            	_fileArea = (FileArea) Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<FileArea>(reader);

        	    // Acquisition settings are the last field read, and nothing after them is
        	    // consumed.
        	    Globals.UnPack<ImageAcquisitionSettings>(reader, out _imgProperties);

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
