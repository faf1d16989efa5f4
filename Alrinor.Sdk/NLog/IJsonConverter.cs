/*
 * Writes an object's JSON form into a caller-supplied StringBuilder and reports the outcome as a
 * bool.
 */
using System.Text;

namespace NLog
{
    public interface IJsonConverter
    {
        bool SerializeObject(object value, StringBuilder builder);
    }
}
