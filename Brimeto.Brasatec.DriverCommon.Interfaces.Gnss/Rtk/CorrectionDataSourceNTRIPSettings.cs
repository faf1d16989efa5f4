/*
 * NTRIP service settings that add user, password and mount point to the advanced TCP settings and
 * let subscribers pick a mount point. RequestMountPoint raises MountPointRequested with the
 * source-table loader and returns the subscriber's mount point.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    using System;
    using System.Collections.Generic;
    using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

    public class CorrectionDataSourceNTRIPSettings : CorrectionDataSourceAdvancedTCP, ICorrectionDataSourceNTRIPSettings
    {
        public CorrectionDataSourceNTRIPSettings(IEnumerable<CorrectionDataFormat> supportedCorrectionDataFormats)
            : base(supportedCorrectionDataFormats)
        {
        }

        public override CorrectionDataSourceType Type
        {
            get
            {
                return CorrectionDataSourceType.NtripService;
            }
        }

        public virtual event EventHandler<MountPointRequestedEventArgs> MountPointRequested;

        public virtual string User { get; set; }

        public virtual string Password { get; set; }

        public virtual string MountPoint { get; set; }

        public string RequestMountPoint(Func<System.Collections.Generic.IEnumerable<string[]>> loadSourceTableDelegate)
        {
            // Copying the handler to a local first means that if a subscriber is removed after the
            // null check, the invoked delegate is still not null.
            var handler = MountPointRequested;
            if (handler != null)
            {
                var e = new MountPointRequestedEventArgs(loadSourceTableDelegate);
                handler(this, e);

                // A cancelled request discards any mount point the handler set.
                if (!e.Cancel)
                {
                    if (!string.IsNullOrEmpty(e.MountPoint))
                    {
                        return e.MountPoint;
                    }
                }
            }

            // Reached when there is no subscriber, the request was cancelled or the answer was
            // null or empty, so callers get an empty string and never null.
            return string.Empty;
        }
    }
}
