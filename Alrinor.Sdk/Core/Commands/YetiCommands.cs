using Alrinor.Sdk.Common.Public.Communication.Commands;

namespace Alrinor.Sdk.Core.Commands
{
  /// <summary>
  /// The Yeti command set from the commands file: the public commands and those the SDK uses for
  /// device information and firmware updates.
  /// </summary>
  internal class YetiCommands : IYetiCommands
  {
    public ICommand DistanceDC { get; set; }

    public ICommand StartMeasurePlan { get; set; }

    public ICommand StartSmartRoom { get; set; }

    public ICommand StartBaseMode { get; set; }

    public ICommand Clear { get; set; }

    public ICommand GetBrandDistocom { get; set; }

    public ICommand GetIdDistocom { get; set; }

    public ICommand GetSerialAppDistocom { get; set; }

    public ICommand GetSoftwareVersionAppDistocom { get; set; }

    public ICommand GetSerialFtaDistocom { get; set; }

    public ICommand GetSoftwareVersionFtaDistocom { get; set; }

    public ICommand GetSerialEdmDistocom { get; set; }

    public ICommand GetSoftwareVersionEdmDistocom { get; set; }

    public ICommand InUpdateMode { get; set; }

    public ICommand UpdateSetFlag { get; set; }

    public ICommand ResetDevice { get; set; }

    public ICommand UpdateWrite { get; set; }

    public ICommand UpdateChecksum { get; set; }

    public ICommand UpdateActivate { get; set; }
  }
}
