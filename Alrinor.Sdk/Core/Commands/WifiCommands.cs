/*
 * A mutable set of command objects, one per operation such as measuring, laser control, device
 * queries and level-mode settings, each assigned by the code that builds it.
 */
using Alrinor.Sdk.Common.Public.Communication.Commands;

namespace Alrinor.Sdk.Core.Commands
{
  internal class WifiCommands : IWifiCommands
  {
    public ICommand MeasureAngle { get; set; }

    public ICommand MeasurePolar { get; set; }

    public ICommand MeasureIncline { get; set; }

    public ICommand LaserOn { get; set; }

    public ICommand LaserOff { get; set; }

    public ICommand GetIpAdress { get; set; }

    public ICommand GetSoftwareName { get; set; }

    public ICommand GetBattery { get; set; }

    public ICommand GetTemperature { get; set; }

    /// <summary>
    /// Level mode has separate enable, disable, lock and unlock commands.
    /// </summary>
    public ICommand LevelModeEnable { get; set; }

    public ICommand LevelModeDisable { get; set; }

    public ICommand LevelModeLock { get; set; }

    public ICommand LevelModeUnlock { get; set; }
  }
}
