/*
 * Holds a service-log record about a variable change: one TVariable plus free extra text, under
 * type id 0xfc71. ToBinaryStream writes the variable and then the text, and ParseBinaryStream
 * reads them in that same order, marking Parsed complete or failed. Equality compares both fields.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.Variables;

namespace Brimeto.Core.DeviceCommon
{
    [Data]
    internal class ServiceLogVariableChanged : DeviceValueType
    {   
        public const ushort TypeId = 0xfc71;

        private TVariable fVariable;
        private TStringA fExtraInfo;

        /// <summary>
        /// Both fields start as fresh empty objects, so Equals and ToBinaryStream on a
        /// default-built record do not hit null.
        /// </summary>
        public ServiceLogVariableChanged()
        {
            fVariable = new TVariable();
            fExtraInfo = new TStringA();
        }
        
        public ServiceLogVariableChanged(TVariable variable, TStringA extraInfo)
        {
            fVariable = variable;
            fExtraInfo = extraInfo;
        }
        
        public TVariable Variable
        {
            get { return fVariable; }
            set { fVariable = value; }
        }

        public TStringA ExtraInfo
        {
            get { return fExtraInfo; }
            set { fExtraInfo = value; }
        }

        public override ushort Type_Id
        {
            get { return TypeId; }
        }

        /// <summary>
        /// All instances share hash 0, which keeps GetHashCode consistent with the two-field
        /// Equals.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // Objects whose runtime type is not exactly this class go to the base comparison.
            if (obj.GetType() != typeof(ServiceLogVariableChanged)) return base.Equals(obj);
            ServiceLogVariableChanged T = (ServiceLogVariableChanged)obj;  
            if (!(fVariable.Equals(T.fVariable))) return false;
            if (!(fExtraInfo.Equals(T.fExtraInfo))) return false;
            return true;
        }

        public static bool operator == (ServiceLogVariableChanged a, ServiceLogVariableChanged b)
        {
            if ((object)a == null && (object)b == null) return true;
            if ((object)a == null) return false;
            return a.Equals(b);
        }

        public static bool operator != (ServiceLogVariableChanged a, ServiceLogVariableChanged b)
        {
            return !(a == b);
        }   
        
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {   
                // Each field serializes itself, so the variable's own layout decides where the
                // extra text begins; ParseBinaryStream depends on this order.
                fVariable.ToBinaryStream(writer);
                fExtraInfo.ToBinaryStream(writer);
            }
            catch(Exception)
            {
                throw;
            }
        }
                
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The variable is read first and the text second, mirroring ToBinaryStream; if
                // either read throws, Parsed becomes Failed and the exception propagates.
                Globals.UnPack<TVariable>(reader, out fVariable);
                Globals.UnPack<TStringA>(reader, out fExtraInfo);
                
                Parsed = ParsedStatus.Complete; //Mark as a complete parsing job
            }
            catch(Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }   
    }    
}
