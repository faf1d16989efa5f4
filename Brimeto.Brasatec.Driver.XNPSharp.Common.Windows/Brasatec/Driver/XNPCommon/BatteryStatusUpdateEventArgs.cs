/*
 * Event payload carrying a BatteryStatus that is set once in the constructor and only readable
 * outside the class.
 */
using System;
using Brimeto.Core.Battery;

namespace Brimeto.Brasatec.Driver.XNPCommon
{
    internal class BatteryStatusUpdateEventArgs : EventArgs
    {
        #region Constructor

        public BatteryStatusUpdateEventArgs(BatteryStatus status)
        {
            Status = status;
        }
        #endregion

        #region Properties

        public BatteryStatus Status { get; private set; }
        #endregion
    }
}
