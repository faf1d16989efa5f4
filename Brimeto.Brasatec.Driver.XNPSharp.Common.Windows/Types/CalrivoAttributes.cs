using System;

// The marker attributes and interfaces of the XNP messages: DeviceSetupHelper finds requests,
// responses, events, value types and variables of an assembly by them.
namespace Brimeto.Types
{
    [AttributeUsage(AttributeTargets.Class, Inherited = false)]
    internal sealed class RequestAttribute : Attribute
    {
    }

    [AttributeUsage(AttributeTargets.Class, Inherited = false)]
    internal sealed class ResponseAttribute : Attribute
    {
    }

    /// <summary>An event the device (server) sends.</summary>
    [AttributeUsage(AttributeTargets.Class, Inherited = false)]
    internal sealed class DeviceEventAttribute : Attribute
    {
    }

    /// <summary>An event the client sends.</summary>
    [AttributeUsage(AttributeTargets.Class, Inherited = false)]
    internal sealed class ClientEventAttribute : Attribute
    {
    }

    /// <summary>A value type (or wire type) carried inside messages.</summary>
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct, Inherited = false)]
    internal sealed class DataAttribute : Attribute
    {
    }

    /// <summary>A device definition (DeviceDefinition) with its interfaces.</summary>
    [AttributeUsage(AttributeTargets.Class, Inherited = false)]
    internal sealed class DeviceAttribute : Attribute
    {
    }

    [AttributeUsage(AttributeTargets.Class, Inherited = false)]
    internal sealed class VariableAttribute : Attribute
    {
    }

    /// <summary>The field of a message that another message maps to by this name.</summary>
    [AttributeUsage(AttributeTargets.Field | AttributeTargets.Property | AttributeTargets.Class, AllowMultiple = true)]
    internal sealed class MappingAttribute : Attribute
    {
        public MappingAttribute(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }
    }

    /// <summary>A message whose fields carry MappingAttribute names.</summary>
    [AttributeUsage(AttributeTargets.Class, Inherited = false)]
    internal sealed class UsesMappingAttribute : Attribute
    {
    }

    /// <summary>The protocol version of a protocol assembly (DeviceSetupHelper.GetProtocolAssemblies).</summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    internal sealed class VersionTagAttribute : Attribute
    {
        public VersionTagAttribute(string tag, int number)
        {
            Tag = tag;
            Number = number;
        }

        public string Tag { get; private set; }
        public int Number { get; private set; }
    }

    internal interface IValueType : ICalrivoTypeSerialize
    {
        ushort Type_Id { get; }
    }

    internal interface IVariableType : ICalrivoTypeSerialize
    {
        ushort Variable_Id { get; }
    }

    internal interface IFunctionBase : ICalrivoTypeFIMessage
    {
        string Func_Name { get; }
        byte Func_InterfaceId { get; }
    }
}

namespace Brimeto.Types.Devices
{
    /// <summary>A message sent to the device (a request).</summary>
    internal interface IRequestData : ICalrivoTypeSerialize, ICalrivoTypeFIMessage
    {
        byte Func_InterfaceId { get; }
        string Func_Name { get; }
    }

    /// <summary>A device's answer to a request.</summary>
    internal interface IResponseData : ICalrivoTypeSerialize, ICalrivoTypeFIMessage
    {
        byte Func_InterfaceId { get; }
        string Func_Name { get; }
    }

    /// <summary>An event of either direction.</summary>
    internal interface IEventData : ICalrivoTypeSerialize, ICalrivoTypeFIMessage
    {
        byte Func_InterfaceId { get; }
        string Func_Name { get; }
    }
}
