/*
 * Returns fixed carrier wavelength and refractive index values for a mock sensor. Each read first
 * calls ThrowSensorErrors(true), so a configured sensor fault comes back to the caller in place of
 * the constant.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces;

namespace Brimeto.Brasatec.Driver.MockBase.Features
{
  public class BrasatecPpmCorrectionParameter : BrasatecPpmCorrectionParameterBase
  {
    #region Private Members

    MockSensorBase MockSensor;

    #endregion Private Members

    #region BrasatecPpmCorrection Constructor

    public BrasatecPpmCorrectionParameter(MockSensorBase sensor)
    {
      this.MockSensor = sensor;
    }

    #endregion

    #region Public IBrasatecPpmCorrection Implementation

    public override double CarrierWaveLength
    {
      get
      {
        this.MockSensor.ThrowSensorErrors(true);
        return 80.123d;
      }
    }

    public override double RefractiveIndex
    {
      get
      {
        this.MockSensor.ThrowSensorErrors(true);
        return 270.1d;
      }
    }

    #endregion
  }
}
