// ReSharper disable once CheckNamespace
using System;

namespace Brimeto.Core.Error
{
    /// <summary>
    /// Byte-backed: members after UnspecifiedError take implicit values one apart, so
    /// InvalidParameter is 2 and OutOfMemory is 5.
    /// </summary>
    internal enum ClientSwErrorCode : byte
    {
        None = 0,
        UnspecifiedError = 1,
        /// <summary>
        /// Inserting a member here renumbers every member after it, which changes the byte that is
        /// sent or matched.
        /// </summary>
        InvalidParameter,
        NotImplemented,
        Exception,
        OutOfMemory
    }

    /// <summary>
    /// The name OutOfMemory also appears in ClientSwErrorCode and RuntimeErrorCode, with different
    /// numbers: 0x01 here, 5 and 3 there.
    /// </summary>
    internal enum CriticalExceptionErrorCode : byte
    {
        None                = 0x00,
        OutOfMemory         = 0x01,
        NullPointer         = 0x02,
        DivisionByZero      = 0x03
    }

    /// <summary>
    /// Codes run from 0x00 to 0x20, and no member has 0x09, so a received 9 casts to an unnamed
    /// value and ToString returns just the number.
    /// </summary>
    internal enum ProtocolErrorCode : byte
    {
        None                        = 0x00,
        Failed                      = 0x01,
        Timeout                     = 0x02,
        Checksum                    = 0x03,
        AccessDenied                = 0x04,
        UnknownInterface            = 0x05,
        UnknownFunction             = 0x06,
        FunctionNotSupported        = 0x07,
        ParameterNotSupported       = 0x08,
        ParameterOutOfRange         = 0x0a,
        InvalidParameterCombination = 0x0b,
        DeviceNotRegistered         = 0x0c,
        DeviceAlreadyRegistered     = 0x0d,
        RegistrationAborted         = 0x0e,
        ActorNotRegistered          = 0x0f,
        WrongCounter                = 0x10,
        ResponseUnpackFailed        = 0x11,
        UnknownMessageType          = 0x12,
        InvalidDataOffset           = 0x13, //Data offset in FI request does not point to the 32 bit boundary of FI data
        StateNotSupported           = 0x14,
        IllegalStateChange          = 0x15,
        UpdatingInstrumentLocked    = 0x16,
        SessionAlreadyCreated       = 0x17,
        SessionDoesNotExist         = 0x18,
        InstrumentAccessLocked      = 0x19,
        InvalidUnlockKey            = 0x1a,
        InvalidPukCode              = 0x1b,
        InstrumentPinPukLocked      = 0x1c,

        /// <summary>
        /// The four firmware-version codes continue the sequence at 0x1D, right after 0x1C.
        /// </summary>
        LowestAllowedFwVersionFailure               = 0x1D,
        LowestAllowedFwVersionTagIsEmpty            = 0x1E,
        LowestAllowedFwVersionLowerThanCurrent      = 0x1F,
        LowestAllowedFwVersionTagNotAllowed         = 0x20
    }

    /// <summary>
    /// Implicit numbering from None = 0 puts LostAngle at 5 and OneWireReadFailed at 8, and
    /// reordering the members changes these values.
    /// </summary>
    internal enum RuntimeErrorCode : byte
    {
        None = 0,
        ParameterOutOfRange,
        NotImplemented,
        OutOfMemory,
        UnknownException,
        LostAngle,
        NoConnection,
        ServiceLogFull,
        OneWireReadFailed // failed to read some measurement within timeout - should not occur in practice
    }

    /// <summary>
    /// Implicit values run from 0 to 4, ending with StabilizeTilt.
    /// </summary>
    internal enum TimeoutCode : byte
    {
        None = 0,
        PositioningAccuracyNotReached,
        CaptureImage,
        PositioningComplete,
        StabilizeTilt,
    }
}
