/*
 * Concrete handler adding nothing to DeviceHandlerBase beyond calling its parameterless
 * constructor.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Xnp.Wrapper
{
    internal class GenericDeviceHandler : DeviceHandlerBase
    {
        public GenericDeviceHandler()
            : base()
        {
        }
    }
}
