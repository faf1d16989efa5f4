using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    public interface IBrasatecCalibration : IBrasatecInterface
    {
        CalibrationType ActiveCalibrationType { get; set; }


        CalibrationContainer GetCalibration(CalibrationType calibrationType);

        TCalibrationContainer GetCalibration<TCalibrationContainer>(CalibrationType<TCalibrationContainer> calibrationType) where TCalibrationContainer : CalibrationContainer;

        bool HasCalibration(CalibrationType calibrationType);

        IEnumerable<CalibrationType> ListSupportedCalibrationsTypes();

        event EventHandler<CalibrationTypeEventArgs> ActiveCalibrationTypeChanged;
    }
}
