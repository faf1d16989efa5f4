/*
 * Wraps one BatteryStatus as the BatteryStatus response for function id 1 on interface 96, with a
 * default timeout of 2. Writing delegates to the contained status. Parsing unpacks a status
 * through Globals.UnPack and records the outcome in Parsed.
 */
using System;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Battery{
    [Response]
    internal class BatteryStatus_Response : DeviceResponse<BatteryStatus_Response>
    {
#region Constructors
        /// <summary>
        /// Supplies a default BatteryStatus so ToBinaryStream has a status to write before any
        /// parse or assignment.
        /// </summary>
        public BatteryStatus_Response() {
            m_status = new BatteryStatus();
        }
        public BatteryStatus_Response(BatteryStatus status) {
            m_status = status;
        }


#endregion

#region Properties
        public BatteryStatus Status
        {
            get { return m_status; }
            set { m_status = value; }
        }
#endregion

#region Header
        public const byte Id = 1;
        [DefaultValue(false)]
        public override bool IsInternal
        {
	        get {return false; }
        }

        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "BatteryStatus"; } }
        public override byte Func_InterfaceId { get { return (byte)96; } }
        public override TU16 DefaultTimeOut { get { return (TU16)2; } }
#endregion 
        #region IandO
        // Write ObjectVariables to binary Writer. These need to be turned into mxBinary Values 
        // obviously the setter/getter method has to match on both sides.
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                m_status.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            } 
        }

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Replaces m_status with the unpacked status, so the object passed to the other
                // constructor is no longer referenced afterwards.
                Globals.UnPack(reader, out m_status);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marking Failed before rethrowing lets code that inspects the response after the
                // exception tell that the read did not complete.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        private BatteryStatus m_status;
    }
}
