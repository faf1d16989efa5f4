/*
 * Wraps a native cloud writer that is opened on a file name.
 */
namespace RWCXWrapper
{
    public class RWCXCloudWriter : Wrapper
    {
        public RWCXCloudWriter(string fileName) : 
            base(RWCXPInvoker.new_RWCXCloudWriter(fileName), RWCXPInvoker.delete_RWCXCloudWriter)
        {
        }

        /// <summary>
        /// Passes both native pointers, so neither this writer nor pointList may be disposed yet; a
        /// null pointList throws before the native call.
        /// </summary>
        public bool AddPointToCloud(PointList pointList)
        {
            return RWCXPInvoker.RWCXCloudWriter_AddPointToCloud(Ptr, pointList.Ptr);
        }
    }
}
