/*
 * Holds the device's answer to function 11, "CaptureImageAuto": the name of the captured image
 * file, the file area that holds it, the acquisition settings and the exposure settings. The two
 * constructors fill these four fields, the properties expose them, and the two binary methods move
 * them into and out of a byte stream. ParseBinaryStream sets the inherited Parsed status to
 * Complete only after every field has been read. If any read throws, it sets Parsed to Failed and
 * rethrows the exception to the caller.
 */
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
    internal class CaptureImageAutoResponse : Brimeto.Types.Devices.DeviceResponse<CaptureImageAutoResponse>
    {
		// Required properties
        private TStringA _imageFileName;
        /// <summary>
        /// The parameterless constructor sets this to the enum's zero value, which a C# cast
        /// produces even when no named FileArea member has that value.
        /// </summary>
        private FileArea _fileArea;
        private ImageAcquisitionSettings _imgProperties;
        private ExposureSettings2 _exposureSettings;
	    // Constructors
	    public CaptureImageAutoResponse()
	    {
            _imageFileName = new TStringA();
            _fileArea = (FileArea) 0;
            _imgProperties = new ImageAcquisitionSettings();
            _exposureSettings = new ExposureSettings2();
        }

	    public CaptureImageAutoResponse(TStringA imageFileName, FileArea fileArea, ImageAcquisitionSettings imgProperties, ExposureSettings2 exposureSettings)
	    {
            _imageFileName = imageFileName;
            _fileArea = fileArea;
            _imgProperties = imgProperties;
            _exposureSettings = exposureSettings;
	    }
        /// <summary>
        /// This is the same value, 11, as CaptureImageAutoRequest.FunctionId, and the Func_Name,
        /// Func_InterfaceId and DefaultTimeOut are also the same, so request and response describe
        /// one function.
        /// </summary>
        public const byte FunctionId = 11;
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
    
        public ExposureSettings2 ExposureSettings
	    {	//---------Getter-----------
		    get { return _exposureSettings; }
		    //---------Setter-----------
		    set { _exposureSettings = value;  }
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
            get { return "CaptureImageAuto"; }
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
			    // Writes the name, the area, the acquisition settings and the exposure settings in
			    // that order. ParseBinaryStream reads them back in the same order, so reordering
			    // either side shifts every later field.
			    _imageFileName.ToBinaryStream(writer);
    			
			    Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<FileArea>(_fileArea, writer);
    			
			    _imgProperties.ToBinaryStream(writer);
    			
			    _exposureSettings.ToBinaryStream(writer);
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
			    // Each call consumes bytes from the reader's current position and assigns the
			    // field through its out parameter. If a later read fails, the fields read before
			    // it have already been overwritten.
			    Globals.UnPack<TStringA>(reader, out _imageFileName);

            	_fileArea = (FileArea) Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<FileArea>(reader);

        	    Globals.UnPack<ImageAcquisitionSettings>(reader, out _imgProperties);

        	    Globals.UnPack<ExposureSettings2>(reader, out _exposureSettings);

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
