/*
 * Declares the P/Invoke entry points into RWCXCSWrapper.dll that PointList and RWCXCloudWriter
 * call; each new_ function returns a native handle that its matching delete_ function frees.
 */
using System;
using System.Runtime.InteropServices;

namespace RWCXWrapper
{
    class RWCXPInvoker
    {
        private const string RWCXCSWRAPPER = "RWCXCSWrapper.dll";

        /// <summary>
        /// The file name is marshalled as a UTF-16 wide string.
        /// </summary>
        [DllImport(RWCXCSWRAPPER, EntryPoint = "CSharp_new_RWCXCloudWriter", CharSet = CharSet.Unicode)]
        internal static extern IntPtr new_RWCXCloudWriter([MarshalAs(UnmanagedType.LPWStr)]string fileName);

        [DllImport(RWCXCSWRAPPER, EntryPoint = "CSharp_delete_RWCXCloudWriter")]
        internal static extern void delete_RWCXCloudWriter(IntPtr cloudWriter);

        /// <summary>
        /// The bool return uses default marshalling, a 4-byte Win32 BOOL.
        /// </summary>
        [DllImport(RWCXCSWRAPPER, EntryPoint = "CSharp_RWCXCloudWriter_AddPointToCloud")]
        internal static extern bool RWCXCloudWriter_AddPointToCloud(IntPtr cloudWriter, IntPtr pointList);

        [DllImport(RWCXCSWRAPPER, EntryPoint = "CSharp_new_PointList")]
        internal static extern IntPtr new_PointList();

        [DllImport(RWCXCSWRAPPER, EntryPoint = "CSharp_delete_PointList")]
        internal static extern void delete_PointList(IntPtr intPtr);

        /// <summary>
        /// Each of the last four values is one byte, so 0 to 255.
        /// </summary>
        [DllImport(RWCXCSWRAPPER, EntryPoint = "CSharp_PointList_AddPoint")]
        internal static extern void PointList_AddPoint(IntPtr intPtr, float x, float y, float z, byte r, byte g, byte b, byte i);

    }
}
