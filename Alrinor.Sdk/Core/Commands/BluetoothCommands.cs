/*
 * A mutable bag of command objects, one per operation, each assigned by the code that builds it
 * and read through the interface.
 */
using Alrinor.Sdk.Common.Public.Communication.Commands;

namespace Alrinor.Sdk.Core.Commands
{
  internal class BluetoothCommands : IBluetoothCommands
  {
    public ICommand Distance { get; set; }
    public ICommand LaserOn { get; set; }
    public ICommand LaserOff { get; set; }
    public ICommand StartTracking { get; set; }
    public ICommand StopTracking { get; set; }
    public ICommand Clear { get; set; }
  }
}
