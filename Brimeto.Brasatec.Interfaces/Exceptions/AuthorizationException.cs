namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// The sensor refused the connection: the PIN or PUK is missing, wrong or locked.
    /// </summary>
    public class AuthorizationException : BrasatecException
    {
        public AuthorizationException(string message, int errorCode, int pinTriesRemaining, bool pinLocked, bool wrongPin, bool pukLocked, bool wrongPuk)
            : base(message, errorCode)
        {
            PinTriesRemaining = pinTriesRemaining;
            PinLocked = pinLocked;
            WrongPin = wrongPin;
            PukLocked = pukLocked;
            WrongPuk = wrongPuk;
        }

        public int PinTriesRemaining { get; private set; }

        public bool PinLocked { get; private set; }

        public bool WrongPin { get; private set; }

        public bool PukLocked { get; private set; }

        public bool WrongPuk { get; private set; }
    }
}
