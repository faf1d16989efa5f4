/*
 * Carries a service period as a TU32 and a list of TSyncTime entries as variable 65293, with
 * equality, binary writing and binary reading. The period is exposed directly, while the list goes
 * through array casts. Writing and parsing walk the two fields in the same order, period first and
 * list second, and parsing records success or failure in the inherited Parsed status.
 */
namespace Brimeto.Core.Supervisor
{
    using System;
    using System.IO;
    using Brimeto.Core.CommonTypes;
    using Brimeto.Types;
    using Brimeto.Types.Devices;
    
    
    [Variable()]
    internal class MaintenanceServiceData : VariableType
    {
        /// <summary>
        /// ServicePeriod hands out this value with no conversion, unlike the list field, which is
        /// cast to and from an array.
        /// </summary>
        private TU32 _ServicePeriod;
        
        private TArray<TSyncTime> _PerformedServices;
        
        public const System.UInt16 VariableId = 65293;
        
        /// <summary>
        /// Both fields begin as new objects, so comparing and writing a default instance never
        /// meets a null field.
        /// </summary>
        public MaintenanceServiceData()
        {
            this._ServicePeriod = new TU32();
            this._PerformedServices = new TArray<TSyncTime>();
        }
        
        /// <summary>
        /// Stores both references as given. A null argument leaves that field null for Equals and
        /// ToBinaryStream to trip over.
        /// </summary>
        public MaintenanceServiceData(TU32 servicePeriod, TArray<TSyncTime> performedServices)
        {
            this._ServicePeriod = servicePeriod;
            this._PerformedServices = performedServices;
        }

        public TU32 ServicePeriod
        {
            get
            {
                return this._ServicePeriod;
            }
            set
            {
                this._ServicePeriod = value;
            }
        }
        
        public TSyncTime[] PerformedServices
        {
            get
            {
                return ((TSyncTime[])(this._PerformedServices));
            }
            set
            {
                this._PerformedServices = ((TArray<TSyncTime>)(value));
            }
        }
        
        public override System.UInt16 Variable_Id
        {
            get
            {
                return 65293;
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
        /// A constant hash stays consistent with Equals, since equal instances always share it.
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
            if ((obj.GetType() == typeof(MaintenanceServiceData)))
            {
                MaintenanceServiceData a;
                a = ((MaintenanceServiceData)(obj));
                // The period is compared before the list, so a period mismatch returns false
                // without examining the list.
                if (!this._ServicePeriod.Equals(a._ServicePeriod))
                {
                    return false;
                }
                if (!this._PerformedServices.Equals(a._PerformedServices))
                {
                    return false;
                }
                return true;
            }
            return base.Equals(obj);
        }
        
        /// <summary>
        /// The object casts avoid recursion. Two nulls are equal, a non-null left side defers to
        /// Equals, and a null left side against a non-null right side is unequal.
        /// </summary>
        public static bool operator ==(MaintenanceServiceData a, MaintenanceServiceData b)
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
        
        public static bool operator !=(MaintenanceServiceData a, MaintenanceServiceData b)
        {
            return !(a == b);
        }
        
        /// <summary>
        /// Period first, then the list. ParseBinaryStream reads the fields in this same order.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._ServicePeriod.ToBinaryStream(writer);
                this._PerformedServices.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }
        
        /// <summary>
        /// Reads in the order ToBinaryStream writes: the period, then the list. If the period is
        /// read and the list then throws, the new period is already stored in the field while
        /// Parsed becomes Failed and the exception is rethrown.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out this._ServicePeriod);
                
                Globals.UnPack(reader, out this._PerformedServices);
                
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
