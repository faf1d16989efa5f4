/*
 * Contract for writing tagged log messages at error, info, debug and warning levels.
 */
namespace Brimeto.Brasatec.DriverCommon
{
    public interface IDeviceStdLog
    {
        void WriteError(string tag, string msg);
        void WriteInfo(string tag, string msg);
        void WriteDebug(string tag, string msg);
        void WriteWarning(string tag, string msg);
    }
}
