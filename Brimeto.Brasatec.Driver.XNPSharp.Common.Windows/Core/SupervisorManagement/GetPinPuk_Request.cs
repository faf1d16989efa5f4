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
    [Request]
    internal class GetPinPuk_Request : DeviceRequest<GetPinPuk_Request>
    {

        #region Public Constructors


        /// <summary>
        ///  Constructor for GetPinPuk_Request, populated with all default initial values.
        /// </summary>
        public GetPinPuk_Request()
		{
        }
		#endregion
		
        #region Function Specific Properties

        /// <summary>
        /// GetPinPuk_Request - Auto Generated request Id property.
        /// </summary>
        /// <value>3</value>
        public const byte Id = 3;

        
        /// <summary>
        /// GetPinPuk_Request - Auto Generated isInternal/>
        /// <value>false</value>
        [DefaultValue(false)]
        public override bool IsInternal {
            get {return false;} 
        }

        /// <summary>
        /// GetPinPuk_Request - Auto Generated Func_Id property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_Id
        {
            // The value 3 matches GetPinPuk_Response.Id and its Func_Id.
            get { return 3; }
        }

        /// <summary>
        /// GetPinPuk_Request - Auto Generated Func_Name property
        /// </summary>
        /// <value>string</value>
        public override string Func_Name
        {
            get { return "GetPinPuk"; }
        }

        /// <summary>
        /// GetPinPuk_Request - Auto Generated Func_InterfaceId property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_InterfaceId
        {
            get { return 248; }
        }
        /// <summary>
        /// GetPinPuk_Request - Auto Generated DefaultTimeout property
        /// </summary>
        /// <value>byte</value>
        public override TU16 DefaultTimeOut
        {
            get { return 2; }
        }
        #endregion
        #region Serialization
        /// <summary>
        /// TLV Type-Length-Value Serialization
        /// </summary>
        /// <param name="writer"></param>
        /// <exception cref="System.Exception"></exception>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }
        #endregion

        #region Deserialization

        /// <summary>
        /// TLV Type-Length-Value Deserialization
        /// </summary>
        /// <param name="reader"></param>
        /// <param name="count"></param>
        /// <exception cref="System.TypeInitializationException"></exception>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The request has no payload, so a parse reads nothing and always succeeds.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

    }
}
