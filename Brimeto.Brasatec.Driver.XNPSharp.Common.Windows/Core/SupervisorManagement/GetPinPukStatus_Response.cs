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
    [Response]
    internal class GetPinPukStatus_Response : DeviceResponse<GetPinPukStatus_Response>
    {
        #region Private Member Variables
        private PinPukStatus status;
        private TU8 triesRemaining;

        #endregion

        #region Public Constructors


        /// <summary>
        ///  Constructor for GetPinPukStatus_Response, populated with all default initial values.
        /// </summary>
        public GetPinPukStatus_Response()
		{
            // The default state is Invalid with zero tries until a real reply is parsed or
            // assigned.
            Status = PinPukStatus.Invalid;
            TriesRemaining = new TU8();
        }


        /// <summary>
        ///  Constructor for GetPinPukStatus_Response, populated with specified values.
        /// </summary>
        /// <param name="status"></param>
        /// <param name="triesRemaining"></param>
        public GetPinPukStatus_Response(PinPukStatus status, TU8 triesRemaining)
		{
            Status = status;
            TriesRemaining = triesRemaining;
        }
		#endregion
		#region Public Properties

        /// <summary>
        /// Status Property.
        /// Usage:read
        /// </summary>
        /// <value></value>
        public PinPukStatus Status {
			get{ return status;}
            set{ status = value;}
        }

        /// <summary>
        /// TriesRemaining Property.
        /// Usage:read
        /// </summary>
        /// <value></value>
        public TU8 TriesRemaining {
			get{ return triesRemaining;}
            set{ triesRemaining = value;}
        }
        #endregion

        #region Function Specific Properties

        /// <summary>
        /// GetPinPukStatus_Response - Auto Generated response Id property.
        /// </summary>
        /// <value>2</value>
        public const byte Id = 2;

        
        /// <summary>
        /// GetPinPukStatus_Response - Auto Generated isInternal/>
        /// <value>false</value>
        [DefaultValue(false)]
        public override bool IsInternal {
            get {return false;} 
        }

        /// <summary>
        /// GetPinPukStatus_Response - Auto Generated Func_Id property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_Id
        {
            get { return Id; }
        }

        /// <summary>
        /// GetPinPukStatus_Response - Auto Generated Func_Name property
        /// </summary>
        /// <value>string</value>
        public override string Func_Name
        {
            get { return "GetPinPukStatus"; }
        }

        /// <summary>
        /// GetPinPukStatus_Response - Auto Generated Func_InterfaceId property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_InterfaceId
        {
            get { return 248; }
        }
        /// <summary>
        /// GetPinPukStatus_Response - Auto Generated DefaultTimeout property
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

                // The status enum is written before the tries count, and this order defines the
                // wire layout.
                CalrivoSerializeRoot.WriteEnum<PinPukStatus>(status, writer);
                // triesRemaining must be non-null; the constructor with arguments does not check
                // it.
                triesRemaining.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
 
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out status);
                Globals.UnPack(reader, out triesRemaining);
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
