/*
 * Holds one list of MountedDeviceV2 entries as variable 65291, with equality, binary writing and
 * binary reading. The list is stored as a TArray and exposed as an array through casts. Writing
 * and parsing each cover just that list, and parsing sets the inherited Parsed status to Complete
 * or Failed.
 */
namespace Brimeto.Core.Supervisor
{
    using System;
    using System.IO;
    using Brimeto.Core.CommonTypes;
    using Brimeto.Types;
    using Brimeto.Types.Devices;
    
    
    [Variable()]
    internal class MountedDevicesV2 : VariableType
    {
        private TArray<MountedDeviceV2> _Devices;
        
        public const System.UInt16 VariableId = 65291;
        
        public MountedDevicesV2()
        {
            // A fresh TArray keeps the field non-null for Equals and ToBinaryStream on a default
            // instance.
            this._Devices = new TArray<MountedDeviceV2>();
        }
        
        public MountedDevicesV2(TArray<MountedDeviceV2> devices)
        {
            // Keeps the given reference unchanged; a null argument stays null.
            this._Devices = devices;
        }
        
        public MountedDeviceV2[] Devices
        {
            get
            {
                return ((MountedDeviceV2[])(this._Devices));
            }
            set
            {
                this._Devices = ((TArray<MountedDeviceV2>)(value));
            }
        }
        

        /// <summary>
        /// Has to match the VariableId constant declared above.
        /// </summary>
        public override System.UInt16 Variable_Id
        {
            get
            {
                return 65291;
            }
        }
        
        public override System.UInt16 Category
        {
            get
            {
                return 0x0002;
            }
        }
        
        public override System.Byte Func_InterfaceId
        {
            get
            {
                return 0xFF;
            }
        }
        
        /// <summary>
        /// A constant hash agrees with any Equals outcome, because equal objects always share it.
        /// </summary>
        public override int GetHashCode()
        {
            // Unused dummy hash code
            return 0;
        }
        
        public override bool Equals(System.Object obj)
        {
            if ((((object)(obj)) == null))
            {
                return false;
            }
            // Exact type match only. Subclasses and other types are passed to base.Equals.
            if ((obj.GetType() == typeof(MountedDevicesV2)))
            {
                MountedDevicesV2 a;
                a = ((MountedDevicesV2)(obj));
                if (!this._Devices.Equals(a._Devices))
                {
                    return false;
                }
                return true;
            }
            return base.Equals(obj);
        }
        
        /// <summary>
        /// Two nulls are equal; otherwise a non-null left side decides through Equals, and a null
        /// left side against a non-null right side gives false.
        /// </summary>
        public static bool operator ==(MountedDevicesV2 a, MountedDevicesV2 b)
        {
            if ((((object)(a)) == null))
            {
                if ((((object)(b)) == null))
                {
                    return true;
                }
            }
            if ((((object)(a)) != null))
            {
                return a.Equals(b);
            }
            return false;
        }
        
        public static bool operator !=(MountedDevicesV2 a, MountedDevicesV2 b)
        {
            return !(a == b);
        }
        
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._Devices.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }
        
        /// <summary>
        /// Globals.UnPack replaces the list with what it reads. Success sets Complete, while any
        /// exception sets Failed and is rethrown unchanged.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out this._Devices);
                
                this.Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

    }
}
