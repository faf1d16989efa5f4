/*
 * Asks Yuma2Api.dll through P/Invoke for its XBayStatus and reports availability only when the
 * call returns Ok.
 */
using System;
using System.Runtime.InteropServices;

namespace LicenseCore
{
    internal static class NativeLicenseQuery
    {
        [DllImport("Yuma2Api.dll")]
        static extern XBayStatus QueryXBayStatus(out byte byteStatus);

        internal static bool IsXBayAvailable()
        {
            try
            {                
                byte byteStatus;
                var status = QueryXBayStatus(out byteStatus);

                
                // The byte written to byteStatus is not used; only the returned status decides the
                // result.
                return status == XBayStatus.Ok;
            }
            catch (Exception)
            {
                return false;
            }
        }

        enum XBayStatus
        {
            Ok = 0
        }
    }
}
