/*
 * Carries a BatteryStatus as the PowerChanged event on interface 96 with function id 1, the same
 * ids the battery status response uses. Writing and reading mirror that response exactly: the
 * contained status serializes itself, and parsing replaces it through Globals.UnPack. No
 * DefaultTimeOut is overridden here.
 */
using System;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Battery{
    [DeviceEvent]
    internal class PowerChanged_Event : DeviceEventFromServer<PowerChanged_Event>
    {
        #region Constructors
        public PowerChanged_Event() {
            m_status =  new BatteryStatus();
        }
        public PowerChanged_Event(BatteryStatus status) {
            m_status = status;
        }
        #endregion

        #region Properties
        public BatteryStatus Status{get { return m_status;} set{m_status = value;}}
#endregion
#region Header

        public override byte Func_Id { get { return Id; } }
        [DefaultValue(false)]
        public override bool IsInternal
        {
	        get {return false; }
        }

        public override string Func_Name { get { return "PowerChanged"; } }
        public override byte Func_InterfaceId { get { return (byte)96; } }
#endregion

        #region IandO
        /// <summary>
        /// Although placed in the IandO region, this is the value Func_Id returns.
        /// </summary>
        public const byte Id = 1;

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
	        try	//catch it here and throw upwards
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
                Globals.UnPack(reader, out m_status);
                // Complete is set only after the unpack has returned. An exception skips this line
                // and leaves the catch to set Failed before propagating.
                Parsed=ParsedStatus.Complete;
	        }
	        catch (Exception) 
	        {
                Parsed=ParsedStatus.Failed;
            throw;
	        }
	    }
#endregion

    #region Member variables
        private BatteryStatus m_status;
    #endregion
    }
}
