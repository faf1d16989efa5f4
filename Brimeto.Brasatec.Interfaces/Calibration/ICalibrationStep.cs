using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    public interface ICalibrationStep
    {
        CalibrationState State { get; }

        CalibrationStepType Type { get; }

        void Cancel();

        void Confirm();

        void Reset();

        event EventHandler<CalibrationStateChangedEventArgs> StateChanged;
    }
}
