namespace Alrinor.Sdk.Common.Internal.ParsersConstants
{
    /// <summary>
    /// Characteristics of a Bluetooth device's firmware update answers.
    /// </summary>
    internal class Update
    {
        public string BlockSize = "UPDATE_BLOCKSIZE";
        public string SetFlagSuccessful = "UPDATE_SET_FLAG_SUCCESSFUL";
        public string WriteSuccessful = "UPDATE_WRITE_SUCCESSFUL";
        public string ChecksumSuccessful = "UPDATE_CHECKSUM_SUCCESSFUL";
        public string ActivateSuccessful = "UPDATE_ACTIVATE_SUCCESSFUL";
        public string ResetDeviceSuccessful = "UPDATE_RESETDEVICE_SUCCESSFUL";
        public string IsUpdateMode = "IS_UPDATE_MODE";
    }
}
