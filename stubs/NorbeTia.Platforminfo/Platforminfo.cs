// Stand-in for NorbeTia.Platforminfo, the library that tells which Windows CE handheld the program runs
// on (the device is the host). Only what Start (010) calls: the device type and its enum. A device is
// recognised by its OEM name, which the handheld's system reports; a PC reports none of them.
using System;

namespace NorbeTia.Platforminfo
{
    public static class Platforminfo
    {
        public enum mögliche_Gerätetypen
        {
            unbekannt = 0,
            MC7090,
            IND1100,
            MC7598,
        }

        /// <summary>The handheld model this process runs on; unbekannt on any other machine.</summary>
        public static mögliche_Gerätetypen Gerätetyp
        {
            get
            {
                if (Environment.OSVersion.Platform != PlatformID.WinCE) return mögliche_Gerätetypen.unbekannt;
                string oem = Environment.MachineName ?? "";
                foreach (mögliche_Gerätetypen typ in Enum.GetValues(typeof(mögliche_Gerätetypen)))
                    if (typ != mögliche_Gerätetypen.unbekannt && oem.IndexOf(typ.ToString(), StringComparison.OrdinalIgnoreCase) >= 0)
                        return typ;
                return mögliche_Gerätetypen.unbekannt;
            }
        }
    }
}
