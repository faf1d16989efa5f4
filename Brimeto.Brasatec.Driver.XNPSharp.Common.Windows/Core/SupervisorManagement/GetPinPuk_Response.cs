using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorManagement
{
    /// <summary>
    /// Description:Get the PIN or PUK code.
    /// </summary>
    [Response]
    internal class GetPinPuk_Response : DeviceResponse<GetPinPuk_Response>
    {
        #region Private Member Variables
        private TStringA pin;
        private TStringA puk;

        #endregion

        #region Public Constructors


        /// <summary>
        ///  Constructor for GetPinPuk_Response, populated with all default initial values.
        /// </summary>
        public GetPinPuk_Response()
		{
            // Both codes start as empty strings so that ToBinaryStream works on a default-built
            // response.
            Pin = new TStringA();
            Puk = new TStringA();
        }


        /// <summary>
        ///  Constructor for GetPinPuk_Response, populated with specified values.
        /// </summary>
        /// <param name="pin"></param>
        /// <param name="puk"></param>
        public GetPinPuk_Response(TStringA pin, TStringA puk)
		{
            Pin = pin;
            Puk = puk;
        }
		#endregion
		#region Public Properties

        /// <summary>
        /// Pin Property.
        /// Usage:read
        /// </summary>
        /// <value></value>
        public TStringA Pin {
			get{ return pin;}
            set{ pin = value;}
        }

        /// <summary>
        /// Puk Property.
        /// Usage:read
        /// </summary>
        /// <value></value>
        public TStringA Puk {
			get{ return puk;}
            set{ puk = value;}
        }
        #endregion

        #region Function Specific Properties

        /// <summary>
        /// GetPinPuk_Response - Auto Generated response Id property.
        /// </summary>
        /// <value>3</value>
        public const byte Id = 3;

        
        /// <summary>
        /// GetPinPuk_Response - Auto Generated isInternal/>
        /// <value>false</value>
        [DefaultValue(false)]
        public override bool IsInternal {
            get {return false;} 
        }

        /// <summary>
        /// GetPinPuk_Response - Auto Generated Func_Id property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_Id
        {
            get { return Id; }
        }

        /// <summary>
        /// GetPinPuk_Response - Auto Generated Func_Name property
        /// </summary>
        /// <value>string</value>
        public override string Func_Name
        {
            get { return "GetPinPuk"; }
        }

        /// <summary>
        /// GetPinPuk_Response - Auto Generated Func_InterfaceId property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_InterfaceId
        {
            get { return 248; }
        }
        /// <summary>
        /// GetPinPuk_Response - Auto Generated DefaultTimeout property
        /// </summary>
        /// <value>byte</value>
        public override TU16 DefaultTimeOut
        {
            get { return 2; }
        }
        #endregion


        #region Serialization
        /// <summary>
        /// TLV Type Length Value Serialization
        /// </summary>
        /// <param name="writer"></param>
        /// <exception cref="System.Exception"></exception>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // PIN is written before PUK, and ParseBinaryStream reads them back in the same
                // order.
                pin.ToBinaryStream(writer);
                puk.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
 
        }
        #endregion

        #region Deserialization

        /// <summary>
        /// TLV Type Length Value Deserialization
        /// </summary>
        /// <param name="reader"></param>
        /// <param name="count"></param>
        /// <exception cref="System.TypeInitializationException"></exception>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Each field is assigned right after its own UnPack, so a failure on the PUK still
                // leaves the newly read PIN stored.
                Globals.UnPack(reader, out pin);
                Globals.UnPack(reader, out puk);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The status is set to Failed before the rethrow; pin may already hold new data by
                // this point.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

    }
}
