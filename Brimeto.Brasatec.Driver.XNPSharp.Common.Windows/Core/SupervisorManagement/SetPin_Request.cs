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
    [Request]
    internal class SetPin_Request : DeviceRequest<SetPin_Request>
    {
        #region Private Member Variables
        private TStringA code;

        #endregion

        #region Public Constructors


        /// <summary>
        ///  Constructor for SetPin_Request, populated with all default initial values.
        /// </summary>
        public SetPin_Request()
		{
            // Starting with an empty string rather than null keeps ToBinaryStream from failing on
            // a default-built request.
            Code = new TStringA();
        }


        /// <summary>
        ///  Constructor for SetPin_Request, populated with specified values.
        /// </summary>
        /// <param name="code"></param>
        public SetPin_Request(TStringA code)
		{
            Code = code;
        }
		#endregion
		#region Public Properties

        /// <summary>
        /// Code Property.
        /// Usage:write
        /// </summary>
        /// <value></value>
        public TStringA Code {
			get{ return code;}
            set{ code = value;}
        }
        #endregion

        #region Function Specific Properties

        /// <summary>
        /// SetPin_Request - Auto Generated request Id property.
        /// </summary>
        /// <value>1</value>
        public const byte Id = 1;

        
        /// <summary>
        /// SetPin_Request - Auto Generated isInternal/>
        /// <value>false</value>
        [DefaultValue(false)]
        public override bool IsInternal {
            get {return false;} 
        }

        /// <summary>
        /// SetPin_Request - Auto Generated Func_Id property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_Id
        {
            // Func_Id, the Id constant and the matching response Id all share the value 1, which
            // pairs this request with SetPin_Response.
            get { return 1; }
        }

        /// <summary>
        /// SetPin_Request - Auto Generated Func_Name property
        /// </summary>
        /// <value>string</value>
        public override string Func_Name
        {
            get { return "SetPin"; }
        }

        /// <summary>
        /// SetPin_Request - Auto Generated Func_InterfaceId property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_InterfaceId
        {
            // Every PIN/PUK message in this set uses interface 248.
            get { return 248; }
        }
        /// <summary>
        /// SetPin_Request - Auto Generated DefaultTimeout property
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
            try
            {
                // The code string is the only field written, so the payload consists of just this
                // one TLV item.
                code.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
 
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
                // The field is replaced only once UnPack succeeds; on failure code keeps its
                // earlier value.
                Globals.UnPack(reader, out code);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded before the rethrow so the parse state matches the outcome.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

    }
}
