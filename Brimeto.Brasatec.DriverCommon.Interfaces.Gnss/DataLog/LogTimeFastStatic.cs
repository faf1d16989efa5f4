/*
 * Holds three unsigned times for fast static logging, one each for the 4, 5 and 6 SV cases. The
 * constructor sets all three, and the private setters keep them unchanged afterwards.
 * LoggingInfoType always reports LoggingTimeFastStatic.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogTimeFastStatic : ILogTimeFastStatic
    {
        private uint _time4SV;
        private uint _time5SV;
        private uint _time6SV;

        public LogTimeFastStatic(uint time4SV, uint time5SV, uint time6SV)
        {
            Time4SV = time4SV;
            Time5SV = time5SV;
            Time6SV = time6SV;
        }

        public uint Time4SV
        {
            get { return _time4SV; }
            private set { _time4SV = value; }
        }

        public uint Time5SV
        {
            get { return _time5SV; }
            private set { _time5SV = value; }
        }

        public uint Time6SV
        {
            get { return _time6SV; }
            private set { _time6SV = value; }
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.LoggingTimeFastStatic; }
        }
    }
}
