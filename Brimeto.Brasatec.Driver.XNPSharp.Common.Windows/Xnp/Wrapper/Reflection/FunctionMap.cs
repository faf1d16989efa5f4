using System.Collections.Generic;
using Brimeto.Types.Devices;

namespace Brimeto.Xnp.Wrapper.Reflection
{
    /// <summary>
    /// Maps keys built from interface and function ids to device functions.
    /// </summary>
    internal class FunctionMap : Dictionary<uint, DeviceFuncBase>
    {
        /// <summary>
        /// Creates a key from the InterfaceId and the FunctionId.
        /// </summary>
        /// <param name="interfaceId">The Interface Id.</param>
        /// <param name="functionId">The Function Id.</param>
        /// <returns>The generated key.</returns>
        public static uint GetKey(ushort interfaceId, ushort functionId)
        {
            // Interface id goes in the high 16 bits and function id in the low 16 bits, e.g.
            // interface 0x0003 and function 0x0012 give key 0x00030012.
            return ((uint)(interfaceId) << 0x10) | functionId;
        }

        /// <summary>
        /// Decodes the Interface Id from a key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <returns>The Interface Id.</returns>
        public static ushort GetInterfaceId(uint key)
        {
            // Masking before the shift is redundant for a uint but keeps the layout explicit; key
            // 0x00030012 yields 3.
            return (ushort)((key & 0xffff0000) >> 0x10);
        }

        /// <summary>
        /// Decodes the Function Id from a key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <returns>The Function Id.</returns>
        public static ushort GetFunctionId(uint key)
        {
            // Keeps only the low 16 bits; key 0x00030012 yields 0x12.
            return (ushort)(key & 0xffff);
        }

    }
}
