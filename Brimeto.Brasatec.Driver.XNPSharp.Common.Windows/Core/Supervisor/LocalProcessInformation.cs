/*
 * Wraps a single list of LocalProcessInfo entries as variable 65292, with equality, binary writing
 * and binary reading. The list is stored as a TArray and exposed as an array through casts.
 * ToBinaryStream and ParseBinaryStream each handle just that one list, and parsing records its
 * outcome in the inherited Parsed status.
 */
namespace Brimeto.Core.Supervisor
{
    using System;
    using System.IO;
    using Brimeto.Core.CommonTypes;
    using Brimeto.Types;
    using Brimeto.Types.Devices;
    
    
    [Variable()]
    internal class LocalProcessInformation : VariableType
    {
        private TArray<LocalProcessInfo> _ProcessInfoList;
        
        public const System.UInt16 VariableId = 65292;
        
        public LocalProcessInformation()
        {
            // A fresh TArray keeps the field non-null, so Equals and ToBinaryStream work on a
            // default instance.
            this._ProcessInfoList = new TArray<LocalProcessInfo>();
        }
        
        public LocalProcessInformation(TArray<LocalProcessInfo> processInfoList)
        {
            // Keeps the given reference. Passing null leaves the field null, and later calls that
            // reach into it throw.
            this._ProcessInfoList = processInfoList;
        }
        
        public LocalProcessInfo[] ProcessInfoList
        {
            get
            {
                return ((LocalProcessInfo[])(this._ProcessInfoList));
            }
            set
            {
                this._ProcessInfoList = ((TArray<LocalProcessInfo>)(value));
            }
        }

        public override System.UInt16 Variable_Id
        {
            get
            {
                return 65292;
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
        /// A constant hash is consistent with any Equals result, because equal objects always share
        /// it.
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
            // Only an exact LocalProcessInformation is compared by its list. Other types,
            // subclasses included, go to base.Equals.
            if ((obj.GetType() == typeof(LocalProcessInformation)))
            {
                LocalProcessInformation a;
                a = ((LocalProcessInformation)(obj));
                if (!this._ProcessInfoList.Equals(a._ProcessInfoList))
                {
                    return false;
                }
                return true;
            }
            return base.Equals(obj);
        }
        
        /// <summary>
        /// The object casts avoid recursing into this operator. Two nulls are equal; otherwise a
        /// non-null left side decides through Equals, and a null left side against a non-null right
        /// side is unequal.
        /// </summary>
        public static bool operator ==(LocalProcessInformation a, LocalProcessInformation b)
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
        
        public static bool operator !=(LocalProcessInformation a, LocalProcessInformation b)
        {
            return !(a == b);
        }
        
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._ProcessInfoList.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }
        
        /// <summary>
        /// Globals.UnPack reads the list and replaces the field with it, and then the object is
        /// marked Complete. Any exception marks it Failed and is rethrown, so the caller still sees
        /// the error.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out this._ProcessInfoList);
                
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
