/*
 * Wraps a native point list created on construction and freed by Wrapper; points are appended one
 * at a time.
 */
namespace RWCXWrapper
{
    public class PointList : Wrapper
    {
        public PointList() : base(RWCXPInvoker.new_PointList(), RWCXPInvoker.delete_PointList)
        {

        }

        public void Add(float x, float y, float z, byte r, byte g, byte b, byte i)
        {
            RWCXPInvoker.PointList_AddPoint(Ptr, x, y, z, r, g, b, i);
        }
    }
}
