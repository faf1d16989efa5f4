using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Update.Enums;

namespace Alrinor.Sdk.Common.Public.Update
{
    /// <summary>
    /// One block of a firmware binary as the device's write command takes it: offset, CRC-32 and
    /// length in hexadecimal.
    /// </summary>
    [ComVisible(true)]
    public class UpdateChunk
    {
        internal UpdateChunk(byte[] bytes, int offset, uint crc)
        {
            Bytes = bytes;
            Offset = $"{offset:X}";
            Crc = $"{crc:X}";
            Length = $"{bytes.Length:X}";
        }

        public byte[] Bytes { get; }

        public string Offset { get; }

        public string Crc { get; }

        public string Length { get; }

        public override string ToString()
        {
            return $"offset {Offset}, length {Length}, crc {Crc}";
        }
    }

    /// <summary>
    /// Progress of an update: the step and its share done (0 to 1).
    /// </summary>
    [ComVisible(true)]
    public class UpdateProgress
    {
        public UpdateProgress(string step, double progress)
        {
            Step = step;
            Progress = progress;
        }

        public string Step { get; }

        public double Progress { get; }
    }

    /// <summary>
    /// Outcome of applying an update package.
    /// </summary>
    [ComVisible(true)]
    public class UpdateResult
    {
        internal UpdateResult()
        {
            Successful = true;
        }

        internal UpdateResult(Exception exception)
        {
            Exception = exception;
        }

        public bool Successful { get; }

        public Exception Exception { get; }
    }

    /// <summary>
    /// Outcome of looking for and downloading new firmware: a package, or why there is none.
    /// </summary>
    [ComVisible(true)]
    public class DownloadResult
    {
        internal DownloadResult(UpdatePackage updatePackage)
        {
            UpdatePackage = updatePackage;
            FailReason = updatePackage.MainUpdate == null ? UpdateFailReason.AlreadyLatest : UpdateFailReason.None;
        }

        internal DownloadResult(UpdateFailReason failReason)
        {
            FailReason = failReason;
        }

        internal DownloadResult(Exception exception)
        {
            Exception = exception;
            FailReason = UpdateFailReason.Exception;
        }

        public bool Successful => FailReason == UpdateFailReason.None;

        public UpdateFailReason FailReason { get; }

        public UpdatePackage UpdatePackage { get; }

        public Exception Exception { get; }
    }

    /// <summary>
    /// Firmware for a device and its components, ready to apply.
    /// </summary>
    [ComVisible(true)]
    public class UpdatePackage
    {
        internal UpdatePackage(string brand, FirmwareUpdate mainUpdate, IEnumerable<ComponentUpdate> componentUpdates)
        {
            Brand = brand;
            MainUpdate = mainUpdate;
            ComponentUpdates = componentUpdates?.Where(c => c != null).ToList() ?? new List<ComponentUpdate>();
        }

        public string Brand { get; }

        public FirmwareUpdate MainUpdate { get; }

        public IEnumerable<ComponentUpdate> ComponentUpdates { get; }
    }

    /// <summary>
    /// New firmware of one product, from its current version to the next.
    /// </summary>
    [ComVisible(true)]
    public class FirmwareUpdate
    {
        internal FirmwareUpdate(string name, string productIdentifier, string currentVersion, string nextVersion, IEnumerable<FirmwareBinary> binaries)
        {
            Name = name;
            ProductIdentifier = productIdentifier;
            CurrentVersion = currentVersion;
            NextVersion = nextVersion;
            Binaries = binaries;
        }

        public string Name { get; }

        public string ProductIdentifier { get; }

        public string CurrentVersion { get; }

        public string NextVersion { get; }

        public IEnumerable<FirmwareBinary> Binaries { get; }
    }

    /// <summary>
    /// New firmware of a component, with the commands that read its version and select it.
    /// </summary>
    [ComVisible(true)]
    public class ComponentUpdate : FirmwareUpdate
    {
        internal ComponentUpdate(string name, string productIdentifier, string currentVersion, string nextVersion, IEnumerable<FirmwareBinary> binaries, string versionCommand, string serialCommand)
            : base(name, productIdentifier, currentVersion, nextVersion, binaries)
        {
            VersionCommand = versionCommand;
            SerialCommand = serialCommand;
        }

        public string VersionCommand { get; }

        public string SerialCommand { get; }
    }
}
