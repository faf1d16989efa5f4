using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Specifies device information, serial number...
  /// </summary>
  [ComVisible(true)]
  public class DeviceInfoResponse : ResponseBase, IEquatable<DeviceInfoResponse>
  {
    #region Constructor

    /// <summary>
    /// Constructor
    /// <param name="rawResponse">Serial response string</param>
    /// <param name="ip">Device IP</param>
    /// <param name="serialNumber">Device serial number</param>
    /// <param name="deviceType">Device type (e.g. TPS, DNA, GS)</param>
    /// <param name="softwareName">Device software name</param>
    /// <param name="softwareVersion">Device software version</param>
    /// <param name="macAddress">Device WiFi MAC address</param>
    /// <param name="wifiModuleVersion">Wifi moduleversion</param>
    /// <param name="wifiChannelNumber">Wifi channel number</param>
    /// <param name="wifiFrequency">WiFi frequency</param>
    /// <param name="userVind">User set wind factor</param>
    /// <param name="userCamLasX">User camera laser X value</param>
    /// <param name="userCamLasY">User camera laser X value</param>
    /// <param name="wifiEssId">WiFi network unique ESSID</param>
    /// <param name="equipmentNumber">Device inventory number</param>
    /// <param name="sensitiveMode" >
    /// Device sensistive mode
    /// 0 - first monitor
    /// 1 - pointing error
    /// 2 - cos error
    /// 3 - both
    /// </param>
    /// </summary>
    public DeviceInfoResponse(string rawResponse, string ip, string serialNumber, int? deviceType,
      string softwareName, string softwareVersion, string macAddress, string wifiModuleVersion, int? wifiChannelNumber,
      int? wifiFrequency, float? userVind, float? userCamLasX, float? userCamLasY, string wifiEssId,
      string equipmentNumber, float? sensitiveMode)
        : base(rawResponse)
    {
      // Every field is stored as passed. Any of them, including the nullable numbers, may be null.
      Ip = ip;
      SerialNumber = serialNumber;
      DeviceType = deviceType;
      SoftwareName = softwareName;
      SoftwareVersion = softwareVersion;
      MacAddress = macAddress;
      WifiModuleVersion = wifiModuleVersion;
      WifiChannelNumber = wifiChannelNumber;
      WifiFrequency = wifiFrequency;
      UserVind = userVind;
      UserCamLasX = userCamLasX;
      UserCamLasY = userCamLasY;
      WifiEssId = wifiEssId;
      EquipmentNumber = equipmentNumber;
      SensitiveMode = sensitiveMode;
    }

    internal static DeviceInfoResponse Mocked(string ipAddress = "192.168.0.1", string softwareName = "")
    {
      // The numeric fields get 0, not null, so this reply never equals one whose nullable fields
      // are null.
      var response = new DeviceInfoResponse("", ipAddress, "", 0, softwareName, "", "", "", 0, 0, 0, 0, 0, "", "", 0);
      return response;
    }

    #endregion

    #region Public Properties

    /// <summary>
    /// The IP number of the Device (only in case of Yeti)
    /// </summary>
    public string Ip { get; }

    /// <summary>
    /// The serial number of the device (e.g. 903022)
    /// </summary>    
    public string SerialNumber { get; }

    /// <summary>
    /// The type of device (e.g. TPS, GS)
    /// </summary>
    public int? DeviceType { get; }

    /// <summary>
    /// The name of the software (e.g. CS15, CS35,TPS,DNA)
    /// </summary>
    public string SoftwareName { get; }

    /// <summary>
    /// The software version number (e.g. 5.5.0)
    /// </summary>
    public string SoftwareVersion { get; }

    /// <summary>
    /// The device Wifi Mac Address (e.g. 92-35-01-39-01-55)
    /// </summary>
    public string MacAddress { get; }

    /// <summary>
    /// The device Wifi Module version (e.g. Ralink RT2870, WLAN-Combo-Modul 2.4GHz/5GHz)
    /// </summary>
    public string WifiModuleVersion { get; }

    /// <summary>
    /// The device Wifi Channel number  (e.g. 11)
    /// </summary>
    public int? WifiChannelNumber { get; }

    /// <summary>
    /// The device wifi frequency (e.g. 2.4GHz)
    /// </summary>
    public int? WifiFrequency { get; }

    /// <summary>
    /// The user set wind correction factor [ppm]
    /// </summary>
    public float? UserVind { get; }

    /// <summary>
    /// The user set camera laser X value [%]
    /// </summary>
    public float? UserCamLasX { get; }

    /// <summary>
    /// The user set camera laser Y value [%]
    /// </summary>
    public float? UserCamLasY { get; }

    /// <summary>
    /// The WiFi ESSID (network name) of the device's hotspot configured by the jobcard (e.g. LEICAGEOSYSTEMS or DEVICE_ID, depending on jobcard settings)
    /// </summary>
    /// 
    public string WifiEssId { get; }

    /// <summary>
    /// Inventory number of the device
    /// </summary>
    public string EquipmentNumber { get; }

    /// <summary>
    /// Device sensistive mode
    /// 0 - first monitor
    /// 1 - pointing error
    /// 2 - cos error
    /// 3 - both
    /// </summary>
    public float? SensitiveMode { get; }

    #endregion

    #region Equals

    /// <summary>Indicates whether the current object is equal to another object of the same type. </summary>
    /// <returns>true if the current object is equal to the <paramref name="other"></paramref> parameter; otherwise, false.</returns>
    /// <param name="other">An object to compare with this object.</param>
    public bool Equals(DeviceInfoResponse other)
    {
      if (ReferenceEquals(null, other))
        return false;
      if (ReferenceEquals(this, other))
        return true;
      // Strings are compared by ordinal value, and nullable numbers use lifted equality, so null
      // equals only null. Every field takes part in the comparison, but RawResponse does not.
      return string.Equals(Ip, other.Ip) && string.Equals(SerialNumber, other.SerialNumber) &&
             DeviceType == other.DeviceType && string.Equals(SoftwareName, other.SoftwareName) &&
             string.Equals(SoftwareVersion, other.SoftwareVersion) && string.Equals(MacAddress, other.MacAddress) &&
             string.Equals(WifiModuleVersion, other.WifiModuleVersion) &&
             WifiChannelNumber == other.WifiChannelNumber && WifiFrequency == other.WifiFrequency &&
             UserVind.Equals(other.UserVind) && UserCamLasX.Equals(other.UserCamLasX) &&
             UserCamLasY.Equals(other.UserCamLasY) && string.Equals(WifiEssId, other.WifiEssId) &&
             string.Equals(EquipmentNumber, other.EquipmentNumber) && SensitiveMode.Equals(other.SensitiveMode);
    }

    /// <summary>Determines whether the specified object is equal to the current object. </summary>
    /// <returns>true if the specified object  is equal to the current object; otherwise, false.</returns>
    /// <param name="obj">The object to compare with the current object. </param>
    /// <filterpriority>2</filterpriority>
    public override bool Equals(object obj)
    {
      if (ReferenceEquals(null, obj))
        return false;
      if (ReferenceEquals(this, obj))
        return true;
      // An exact type check keeps a subclass from ever being equal to this type.
      if (obj.GetType() != GetType())
        return false;
      return Equals((DeviceInfoResponse) obj);
    }

    /// <summary>Serves as a hash function for a particular type. </summary>
    /// <returns>A hash code for the current <see cref="T:System.Object"></see>. </returns>
    /// <filterpriority>2</filterpriority>
    public override int GetHashCode()
    {
      unchecked
      {
        var hashCode = Ip != null ? Ip.GetHashCode() : 0;
        hashCode = (hashCode*397) ^ (SerialNumber != null ? SerialNumber.GetHashCode() : 0);
        // A null DeviceType is skipped, not mixed in as 0. This changes how many multiply steps
        // the later fields go through.
        if (DeviceType != null) hashCode = (hashCode*397) ^ DeviceType.GetHashCode();
        hashCode = (hashCode*397) ^ (SoftwareName != null ? SoftwareName.GetHashCode() : 0);
        hashCode = (hashCode*397) ^ (SoftwareVersion != null ? SoftwareVersion.GetHashCode() : 0);
        hashCode = (hashCode*397) ^ (MacAddress != null ? MacAddress.GetHashCode() : 0);
        hashCode = (hashCode*397) ^ (WifiModuleVersion != null ? WifiModuleVersion.GetHashCode() : 0);
        // As with DeviceType, a null channel or frequency skips its step entirely.
        if (WifiChannelNumber != null) hashCode = (hashCode*397) ^ WifiChannelNumber.GetHashCode();
        if (WifiFrequency != null) hashCode = (hashCode*397) ^ WifiFrequency.GetHashCode();
        // A null nullable float hashes as 0, so these three steps always run.
        hashCode = (hashCode*397) ^ UserVind.GetHashCode();
        hashCode = (hashCode*397) ^ UserCamLasX.GetHashCode();
        hashCode = (hashCode*397) ^ UserCamLasY.GetHashCode();
        hashCode = (hashCode*397) ^ (WifiEssId != null ? WifiEssId.GetHashCode() : 0);
        hashCode = (hashCode*397) ^ (EquipmentNumber != null ? EquipmentNumber.GetHashCode() : 0);
        // The order of the steps matters: reordering them changes every hash value.
        hashCode = (hashCode*397) ^ SensitiveMode.GetHashCode();
        return hashCode;
      }
    }

    #endregion
  }
}
