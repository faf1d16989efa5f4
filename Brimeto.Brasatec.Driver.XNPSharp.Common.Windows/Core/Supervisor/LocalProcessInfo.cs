using Brimeto.Core.CommonTypes;
using Brimeto.Core.DeviceCommon;

using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System.Linq;
using Brimeto.Core.SupervisorDiagnostic;
using Brimeto.Core.WirelessNetworking;

namespace Brimeto.Core.Supervisor
{
///<summary>[Setting for local process (for input, output configuration). Local process may use or drive a device, or customized objects]</summary>
    [Brimeto.Types.Data]
    internal class LocalProcessInfo : Brimeto.Types.Devices.DeviceValueType
    {
        /// <summary>
        /// Both parameter arrays start empty rather than null, and FailAction starts at Nothing, so
        /// a default record compares and serialises without null checks.
        /// </summary>
        public LocalProcessInfo()
        {
            this.__Enabled = new Brimeto.Types.TBool();//[If true, the local process is enabled]
            this.__DeviceType = new Brimeto.Types.TU8();//[Device type, 0, not a device process, 1 for device process. Reserved for future]
            this.__Path = new Brimeto.Types.TStringA();//[Local processes are identified by path, e.g., \Diagnostic\GetState, Obj1\Pressure1]
            this.__Parameters = new Brimeto.Types.TArray<ProcessParameter>();//[Parameters input to or output from local process]
            this.__FailAction = ProcessFailAct.Nothing;//[Process failure action. Currently nothing is defined]
            this.__AlternativeParameters = new Brimeto.Types.TArray<ProcessParameter>();//[Alternative parameters input to or output from local process, if default parameters is unavailable]
            this.__HubChain = new Brimeto.Types.TU32();//[HubChain of the host device, reserved for dynamic path]
        }
        /// <param name="enabled">[If true, the local process is enabled]</param>
        /// <param name="deviceType">[Device type, 0, not a device process, 1 for device process. Reserved for future]</param>
        /// <param name="path">[Local processes are identified by path, e.g., \Diagnostic\GetState, Obj1\Pressure1]</param>
        /// <param name="parameters">[Parameters input to or output from local process]</param>
        /// <param name="failAction">[Process failure action. Currently nothing is defined]</param>
        /// <param name="alternativeParameters">[Alternative parameters input to or output from local process, if default parameters is unavailable]</param>
        /// <param name="hubChain">[HubChain of the host device, reserved for dynamic path]</param>
        public LocalProcessInfo(Brimeto.Types.TBool enabled, Brimeto.Types.TU8 deviceType, Brimeto.Types.TStringA path, Brimeto.Types.TArray<ProcessParameter> parameters, ProcessFailAct failAction, Brimeto.Types.TArray<ProcessParameter> alternativeParameters, Brimeto.Types.TU32 hubChain)
        {
            // The arrays and strings passed in are kept by reference, not copied. Changing them
            // afterwards changes this record as well.
            this.__Enabled = enabled;
            this.__DeviceType = deviceType;
            this.__Path = path;
            this.__Parameters = parameters;
            this.__FailAction = failAction;
            this.__AlternativeParameters = alternativeParameters;
            this.__HubChain = hubChain;
        }

        Brimeto.Types.TBool __Enabled;
        /// <summary>[If true, the local process is enabled]</summary>
        public Brimeto.Types.TBool Enabled { get { return this.__Enabled; } set { this.__Enabled = value; } }

        Brimeto.Types.TU8 __DeviceType;
        /// <summary>[Device type, 0, not a device process, 1 for device process. Reserved for future]</summary>
        public Brimeto.Types.TU8 DeviceType { get { return this.__DeviceType; } set { this.__DeviceType = value; } }

        Brimeto.Types.TStringA __Path;
        /// <summary>[Local processes are identified by path, e.g., \Diagnostic\GetState, Obj1\Pressure1]</summary>
        public Brimeto.Types.TStringA Path { get { return this.__Path; } set { this.__Path = value; } }

        /// <summary>
        /// Parameters is typed as a plain array while the field is a TArray, so the getter and
        /// setter rely on conversions between the two types.
        /// </summary>
        Brimeto.Types.TArray<ProcessParameter> __Parameters;
        /// <summary>[Parameters input to or output from local process]</summary>
        public ProcessParameter[] Parameters { get { return this.__Parameters; } set { this.__Parameters = value; } }

        ProcessFailAct __FailAction;
        /// <summary>[Process failure action. Currently nothing is defined]</summary>
        public ProcessFailAct FailAction { get { return this.__FailAction; } set { this.__FailAction = value; } }

        Brimeto.Types.TArray<ProcessParameter> __AlternativeParameters;
        /// <summary>[Alternative parameters input to or output from local process, if default parameters is unavailable]</summary>
        public ProcessParameter[] AlternativeParameters { get { return this.__AlternativeParameters; } set { this.__AlternativeParameters = value; } }

        Brimeto.Types.TU32 __HubChain;
        /// <summary>[HubChain of the host device, reserved for dynamic path]</summary>
        public Brimeto.Types.TU32 HubChain { get { return this.__HubChain; } set { this.__HubChain = value; } }

        public const ushort TypeId = 65286;
        public override ushort Type_Id { get { return TypeId; } }
        /// <summary>
        /// The hash is a constant 0 so it stays consistent with Equals while fields remain
        /// settable; lookups by hash degrade to comparing every entry.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            if (obj.GetType() == typeof(LocalProcessInfo))
            {
                LocalProcessInfo v = (LocalProcessInfo)obj;
                if (!this.__Enabled.Equals(v.__Enabled)) return false;
                if (!this.__DeviceType.Equals(v.__DeviceType)) return false;
                if (!this.__Path.Equals(v.__Path)) return false;
                // Both parameter arrays are compared through TArray's own Equals; how element
                // order affects the result is decided there.
                if (!this.__Parameters.Equals(v.__Parameters)) return false;
                // FailAction is compared as an enum value, so two records differing only in
                // FailAction are not equal.
                if (!this.__FailAction.Equals(v.__FailAction)) return false;
                if (!this.__AlternativeParameters.Equals(v.__AlternativeParameters)) return false;
                if (!this.__HubChain.Equals(v.__HubChain)) return false;
                return true;
            }
            // A subclass instance is not compared by fields here; the decision is left to
            // base.Equals.
            return base.Equals(obj);
        }
        public static bool operator ==(LocalProcessInfo a, LocalProcessInfo b)
        {
            if ((object)a == null && (object)b == null)
                return true;
            if ((object)a == null)
                return false;
            return a.Equals(b);  
        }
        public static bool operator !=(LocalProcessInfo a, LocalProcessInfo b)
        {
            return !(a == b);
        }
        /// <summary>
        /// The wire order is Enabled, DeviceType, Path, Parameters, FailAction,
        /// AlternativeParameters, HubChain. Any reader of this message must follow the same order.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer) { try {
this.__Enabled.ToBinaryStream(writer);//[If true, the local process is enabled]
this.__DeviceType.ToBinaryStream(writer);//[Device type, 0, not a device process, 1 for device process. Reserved for future]
this.__Path.ToBinaryStream(writer);//[Local processes are identified by path, e.g., \Diagnostic\GetState, Obj1\Pressure1]
this.__Parameters.ToBinaryStream(writer);//[Parameters input to or output from local process]
// FailAction is an enum rather than a wrapped value, so it goes through the shared WriteEnum
// helper instead of a ToBinaryStream method of its own.
Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<ProcessFailAct>(this.__FailAction, writer);//[Process failure action. Currently nothing is defined]
this.__AlternativeParameters.ToBinaryStream(writer);//[Alternative parameters input to or output from local process, if default parameters is unavailable]
this.__HubChain.ToBinaryStream(writer);//[HubChain of the host device, reserved for dynamic path]
} catch(System.Exception) {throw;} }
    }
}
