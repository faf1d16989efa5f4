using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Device
{
  /// <summary>
  /// Yeti Instrument information
  /// </summary>
  [ComVisible(true)]
  public class YetiDeviceInformation
  {
    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="brand">instrument's brand</param>
    /// <param name="id">instrument ID</param>
    /// <param name="softwareVersionApp">if version of application firmware</param>
    /// <param name="softwareVersionEdm">distance meter version</param>
    /// <param name="softwareVersionFta">FTA version</param>
    /// <param name="serialApp">serial number of the APP part</param>
    /// <param name="serialEdm">serial number of the EDM part</param>
    /// <param name="serialFta">serial number of the FTA part</param>
    public YetiDeviceInformation(string brand, string id, string softwareVersionApp, string softwareVersionEdm, string softwareVersionFta, string serialApp, string serialEdm, string serialFta)
    {
      // Every value is stored as passed, with no check for null or empty, so any of these
      // properties may be null.
      Brand = brand;
      Id = id;
      SoftwareVersionApp = softwareVersionApp;
      SoftwareVersionEdm = softwareVersionEdm;
      SoftwareVersionFta = softwareVersionFta;
      SerialApp = serialApp;
      SerialEdm = serialEdm;
      SerialFta = serialFta;
    }

    /// <summary>
    /// Device brand
    /// </summary>
    public string Brand { get; }

    /// <summary>
    /// Device unique identifier
    /// </summary>
    public string Id { get; }

    /// <summary>
    /// Device's application software version
    /// </summary>
    public string SoftwareVersionApp { get; }

    /// <summary>
    /// Device's EDM software version
    /// </summary>
    public string SoftwareVersionEdm { get; }

    /// <summary>
    /// Device's FTA software version
    /// </summary>
    public string SoftwareVersionFta { get; }

    /// <summary>
    /// Serial number of the APP part, stored as passed.
    /// </summary>
    public string SerialApp { get; }

    /// <summary>
    /// Serial number of the EDM part, stored as passed.
    /// </summary>
    public string SerialEdm { get; }

    /// <summary>
    /// Serial number of the FTA part, stored as passed.
    /// </summary>
    public string SerialFta { get; }
  }
}
