using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorManagement
{
    /// <summary>
    /// Description:Get PIN/PUK status.
    /// </summary>
    [Request]
    internal class GetPinPukStatus_Request : DeviceRequest<GetPinPukStatus_Request>
    {

        #region Public Constructors


        /// <summary>
        ///  Constructor for GetPinPukStatus_Request, populated with all default initial values.
        /// </summary>
        public GetPinPukStatus_Request()
		{
        }
		#endregion
		
        #region Function Specific Properties

        /// <summary>
        /// GetPinPukStatus_Request - Auto Generated request Id property.
        /// </summary>
        /// <value>2</value>
        public const byte Id = 2;

        
        /// <summary>
        /// GetPinPukStatus_Request - Auto Generated isInternal/>
        /// <value>false</value>
        [DefaultValue(false)]
        public override bool IsInternal {
            get {return false;} 
        }

        /// <summary>
        /// GetPinPukStatus_Request - Auto Generated Func_Id property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_Id
        {
            // The value 2 is shared with GetPinPukStatus_Response, which pairs them.
            get { return 2; }
        }

        /// <summary>
        /// GetPinPukStatus_Request - Auto Generated Func_Name property
        /// </summary>
        /// <value>string</value>
        public override string Func_Name
        {
            get { return "GetPinPukStatus"; }
        }

        /// <summary>
        /// GetPinPukStatus_Request - Auto Generated Func_InterfaceId property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_InterfaceId
        {
            get { return 248; }
        }
        /// <summary>
        /// GetPinPukStatus_Request - Auto Generated DefaultTimeout property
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
                // The request carries no fields, so parsing reads nothing and always counts as
                // complete.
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
