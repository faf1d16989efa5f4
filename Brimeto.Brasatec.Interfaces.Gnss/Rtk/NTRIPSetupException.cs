namespace Brimeto.Brasatec.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// The NTRIP caster refused the receiver's correction stream: the setup failed, the login was
    /// refused or the mount point is not offered (the GNSS driver proxy raises it from the native NTRIP setup callback).
    /// </summary>
    public class NTRIPSetupException : BrasatecException
    {
        public NTRIPSetupException(bool hasSetupFailed, bool isAuthorizationFaulty, bool isMountpointWrong, bool isConnectionLost)
            : base(isAuthorizationFaulty ? "NTRIP login refused"
                 : isMountpointWrong ? "NTRIP mount point not offered"
                 : isConnectionLost ? "NTRIP connection lost"
                 : "NTRIP setup failed")
        {
        }
    }
}
