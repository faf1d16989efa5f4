using Brimeto.Core.Supervisor;
using Brimeto.Core.XnpProtocol;
using Brimeto.Types;

namespace Brimeto.Xnp.Wrapper
{
    /// <summary>
    /// Registration of this client with a device (actor) of the instrument: the supervisor answers
    /// with the device's address, serial and name, and the client sets up its connection to it.
    /// </summary>
    internal partial class SupervisorHandler
    {
        public virtual IRequestInfo RegisterClientToDevice<THandler>(byte deviceActorType, ushort deviceAddress, uint deviceSerialNumber, out THandler deviceHandler)
            where THandler : DeviceHandlerBase, new()
        {
            deviceHandler = null;
            var request = new RegisterClientToDevice_Request((TU8)deviceActorType, (TU16)deviceAddress, (TU32)deviceSerialNumber);
            IRequestInfo result = SendRequest(request, out RegisterClientToDevice_Response response);
            if (!result.IsOk || response == null)
            {
                return result;
            }
            IRequestInfo connection = _xnpClient.SetupConnectionToDevice((ushort)response.TargetDeviceAddress);
            if (!connection.IsOk)
            {
                return connection;
            }
            deviceHandler = new THandler();
            deviceHandler.Initialize(_xnpClient, deviceActorType, (ushort)response.TargetDeviceAddress, (uint)response.TargetDeviceSerial, (string)response.TargetDeviceName);
            return result;
        }

        public virtual IRequestInfo UnregisterClientFromDevice(IXnpDeviceHandler deviceHandler)
        {
            var request = new UnregisterClientFromDevice_Request((TU8)deviceHandler.ActorType, (TU16)deviceHandler.Address);
            IRequestInfo result = SendRequest(request, out UnregisterClientFromDevice_Response response);
            _xnpClient.RemoveConnectionToDevice(deviceHandler.Address);
            return result;
        }
    }
}
