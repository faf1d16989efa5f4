/*
 * Gives a simulated pressure reading that varies at random around 1000, after letting the mock
 * sensor raise any configured errors.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces;

namespace Brimeto.Brasatec.Driver.MockBase.Features
{
  using System;

  public class BrasatecPressure : BrasatecPressureBase
  {
    #region Private Field Members

    readonly MockSensorBase mockSensor;

    #endregion

    #region Constructors

    public BrasatecPressure(MockSensorBase sensor)
    {
      this.mockSensor = sensor;
    }

    #endregion

    #region Overrides of BrasatecPressureBase

    public override double GetPressure()
    {
      this.mockSensor.ThrowSensorErrors(true);

      var random = new Random();
      var dProduce = random.NextDouble();
      dProduce = dProduce - 0.5d;
      // NextDouble gives a value in [0, 1), shifted to [-0.5, 0.5), so results fall in [950,
      // 1050); a draw of 0.75 gives 1025.
      var generated = dProduce * 100.0d + 1000.0d;
     
      return generated;
    }

    #endregion
  }
}
