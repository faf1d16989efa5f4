/*
 * Calls the QueryXBayStatus export of the native Yuma2Api.dll and treats a success code as running
 * on Yuma2; any other code or any exception counts as not.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec
{
    internal static class BrimetoRt71GApi
    {
        [DllImport("Yuma2Api.dll", EntryPoint = "QueryXBayStatus")]
        private static extern BrimetoError QueryXBayStatus(out byte byteStatus);
        internal static Boolean IsRunningOnYuma2()
        {
            try
            {
                byte byteStatus;
                return (QueryXBayStatus(out byteStatus) == BrimetoError.BrimetoErrorSuccess);
            }
            catch (Exception)
            {
                // A missing DLL or entry point raises an exception here, so it reads as false
                // instead of failing the caller.
                return false;
            }
        }

        private enum BrimetoError : int
        {
            BrimetoErrorSuccess = 0,
        };


    }
}
