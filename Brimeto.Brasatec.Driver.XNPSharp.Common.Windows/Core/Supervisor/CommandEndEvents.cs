using Brimeto.Types;
using Brimeto.Types.Devices;

// The events that end a command on the instrument (XNPCommon Connection.SendRequestAndWaitForEvent
// stops waiting at them). Their message ids are not known here, so they carry no DeviceEvent
// attribute and are not registered for decoding.
namespace Brimeto.Core.SupervisorDiagnostic
{
    internal class EndCommand_Event : DeviceEventFromServer<EndCommand_Event>
    {
        public override bool IsInternal { get { return false; } }
        public override byte Func_Id { get { return 0; } }
        public override string Func_Name { get { return "EndCommand"; } }
        public override byte Func_InterfaceId { get { return 0xFF; } }
    }
}

namespace Brimeto.Core.Supervisor
{
    internal class PerformanceCount_Event : DeviceEventFromServer<PerformanceCount_Event>
    {
        public override bool IsInternal { get { return false; } }
        public override byte Func_Id { get { return 0; } }
        public override string Func_Name { get { return "PerformanceCount"; } }
        public override byte Func_InterfaceId { get { return 0xFF; } }
    }
}
