using System;

namespace Brimeto.Core.DeviceCommon
{
    #region Enumerators

    /// <summary>
    /// Enumerator defining different background task Id's
    /// </summary>
    internal enum BackgroundTaskId : uint
    {
        /// <summary>
        ///Tracking = 1 
        /// </summary>
        Tracking = 0x00000001,

        /// <summary>
        ///Video = 2 
        /// </summary>
        Video = 0x00000002
    }

    /// <summary>
    /// Enumerator defining different bounce modes
    /// </summary>
    /// <remarks>
    /// Definition of test modes.The possible test modes shall be returned 
    ///in the support query response item.
    ///The device does possibly return some more indications.
    ///This is most likely very device specific.
    /// </remarks>
    internal enum BounceMode : uint
    {
        /// <summary>
        ///Single = 1 
        /// </summary>
        Single = 0x00000001,

        /// <summary>
        ///Continuous = 2
        ///A test mode example:Measurements are simply repeated after
        ///given number of seconds while diagnostics message are send.
        ///On timeout v_bounceIntervalTimerId a 0x20 test message contains fix and 
        ///last distance measurement.At the end, device sends the 
        ///"bounce expired" event message.
        ///
        ///a_testData[0]  =BounceFlag  Indicating which values are valid
        ///a_testData[4]  =Fix
        ///a_testData[8]  =Distance  Free parameter set as requsted by client
        ///</summary>
        Continuous = 0x00000002
    }

    /// <summary>
    /// Enumerator defining device common events
    /// </summary>
    internal enum EventId : byte
    {
        /// <summary>
        ///BounceExpired = 1
        ///Next state at the end of testing.
        ///
        ////*This event is always sent to clients to ensure 
        ///devices know about the end of a test.*/ 
        /// </summary>
        BounceExpired = 0x01,

        /// <summary>
        ///ServiceLogEntry = 2 
        /// </summary>
        ServiceLogEntry = 0x02,

        /// <summary>
        ///StreamWithData = 203 
        /// </summary>
        StreamWithData = 0xCB,

        /// <summary>
        ///StopCommandEvent = 216 
        /// </summary>
        StopCommandEvent = 0xD8
    }
    #endregion
    #region Structures
    #endregion
}
