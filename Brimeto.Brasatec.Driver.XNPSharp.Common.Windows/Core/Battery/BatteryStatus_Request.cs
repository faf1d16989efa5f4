using System;
using System.ComponentModel;
using System.Linq;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Battery{
    /// <summary>
    /// Battery status query; it carries no fields, so its body on the wire is empty.
    /// </summary>
    [Request]
    internal class BatteryStatus_Request : DeviceRequest<BatteryStatus_Request>
    {
        public BatteryStatus_Request() {

        }

#region Properties

#endregion

#region Header
        public const byte Id = 1;
        
        public override byte Func_Id { get { return Id; } }

                [DefaultValue(false)]
            public override bool IsInternal
            {
	            get {return false; }
            }

        
        public override string Func_Name { get { return "BatteryStatus"; } }
        
        public override byte Func_InterfaceId { get { return (byte)96; } }
        
/// <summary>
/// Default timeout of 2 matches BatteryStatus_Response.
/// </summary>
public override TU16 DefaultTimeOut { get { return (TU16)2;}}
#endregion

        #region IandO
        // Write ObjectVariables to binary Writer. These need to be turned into mxBinary Values 
        // obviously the setter/getter method has to match on both sides.
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            // No Variables to Write
        }
	
	
        // pull values from the binaryReader stream and set the local class variables
        // again the setter/getter method has to match on both sides.
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            // There is nothing to read, so parsing always succeeds regardless of count.
            try 
	        {
                Parsed=ParsedStatus.Complete;
	        }
	        catch (Exception) 
	        {
                Parsed=ParsedStatus.Failed;
                throw;
	        }
	        }
#endregion
    }
}
