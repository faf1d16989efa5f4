using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorManagement
{
    /// <summary>
    /// Description:Set PIN and/or PUK.
    /// </summary>
    [Response]
    internal class SetPin_Response : DeviceResponse<SetPin_Response>
    {

        #region Public Constructors


        /// <summary>
        ///  Constructor for SetPin_Response, populated with all default initial values.
        /// </summary>
        public SetPin_Response()
		{
        }
		#endregion
		
        #region Function Specific Properties

        /// <summary>
        /// SetPin_Response - Auto Generated response Id property.
        /// </summary>
        /// <value>1</value>
        public const byte Id = 1;

        
        /// <summary>
        /// SetPin_Response - Auto Generated isInternal/>
        /// <value>false</value>
        [DefaultValue(false)]
        public override bool IsInternal {
            get {return false;} 
        }

        /// <summary>
        /// SetPin_Response - Auto Generated Func_Id property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_Id
        {
            // This must equal the Func_Id of SetPin_Request so the response pairs with its
            // request.
            get { return 1; }
        }

        /// <summary>
        /// SetPin_Response - Auto Generated Func_Name property
        /// </summary>
        /// <value>string</value>
        public override string Func_Name
        {
            get { return "SetPin"; }
        }

        /// <summary>
        /// SetPin_Response - Auto Generated Func_InterfaceId property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_InterfaceId
        {
            get { return 248; }
        }
        /// <summary>
        /// SetPin_Response - Auto Generated DefaultTimeout property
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
                // A response with no payload counts as complete; nothing is read from the reader
                // and count is ignored.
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
