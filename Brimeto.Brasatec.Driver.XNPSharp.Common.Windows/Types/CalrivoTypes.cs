// ReSharper disable InconsistentNaming
using System;

namespace Brimeto.Types
{
    /// <summary>
    /// Enum of method attribute naming prefix
    /// </summary>
    internal enum CalrivoFIMessageType
    {
        /// <summary>
        /// Only Request is explicit; Response is 2, Event 3 and ValueType 4.
        /// </summary>
        Unknown = 0,
        Request = 1,
        Response,
        Event,
        ValueType,
    }

    /// <summary>
    /// Implicit numbering from 0, so Unknown is also the default value.
    /// </summary>
    internal enum ParsedStatus
    {
        Unknown,
        Complete,
        Partial,
        Failed
    }
    
    /// <summary>
    /// The type of framework this protocol was built for
    /// </summary>
    internal enum FrameworkPlatforms
    {
        /// <summary>
        /// None is 0 and is also the default value.
        /// </summary>
        None,
        DesktopFramework
    }

    /// <summary>
    /// Only the default option is defined.
    /// </summary>
    internal enum PrepareOptions
    {
        None = 0,
    }

    /// <summary>
    /// Request, Response and Event use the same values as the matching CalrivoFIMessageType
    /// members.
    /// </summary>
    internal enum MetaTypeOption
    {
        None = 0,
        Request = 1,
        Response = 2,
        Event = 3
    }

}
