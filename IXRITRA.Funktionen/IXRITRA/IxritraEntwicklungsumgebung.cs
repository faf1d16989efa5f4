/*
 * Static flags that tell development runs apart. One reports whether a debugger is attached; the
 * other two report whether the lowercased machine name contains a fixed fragment.
 */
using System.Diagnostics;

namespace IXRITRA
{
    public static class IxritraEntwicklungsumgebung
    {

        public static bool IsDebug => Debugger.IsAttached;
     

        /// <summary>
        /// The match is on a substring, so any machine whose name contains the fragment in any
        /// letter case counts.
        /// </summary>
        public static bool IsSebastian 
        {

            get
            {
                if (System.Environment.MachineName.ToLower().Contains("entwickler1"))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }

        }

        public static bool IsEmanuel
        {
            get
            {
                if (System.Environment.MachineName.ToLower().Contains("entwickler2"))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }

        }


    }

}
