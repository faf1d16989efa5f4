using System;

namespace Atk.Marshalling
{
    /// <summary>
    /// JSON-RPC marshalling options.
    /// </summary>
    sealed class JsonRpcMarshallingOptions : Attribute
    {
        /// <summary>
        /// Takes no arguments, so applying the attribute only marks a type; it carries no settings.
        /// </summary>
        public JsonRpcMarshallingOptions()
        {
        }
    }

    /// <summary>
    /// File marshalling options.
    /// </summary>
    sealed class FileMarshallingOptions : Attribute
    {
        public FileMarshallingOptions()
        {
        }
    }
}
