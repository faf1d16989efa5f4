using System.Collections.Generic;
using Brimeto.Types.Devices;

namespace Brimeto.Xnp.Wrapper.Reflection
{
    /// <summary>
    /// Maps variable ids to their variable types.
    /// </summary>
    internal class VariableMap : Dictionary<ushort, VariableType>
    {
        /// <summary>
        /// Constructor of <see cref="VariableMap"/>
        /// </summary>
        public VariableMap()
            : base()
        {
        }

        /// <summary>
        /// Constructor of <see cref="VariableMap"/>
        /// </summary>
        public VariableMap(VariableMap variableMap)
            : base()
        {
            // Copies entries one by one into a fresh dictionary, so later adds or removes on
            // either map do not affect the other; the VariableType values themselves are shared,
            // not cloned.
            foreach (KeyValuePair<ushort, VariableType> item in variableMap)
            {
                // Add throws on a duplicate key, but a source map cannot hold duplicates, so the
                // copy always succeeds.
                this.Add(item.Key, item.Value);
            }
        }
    }
}
