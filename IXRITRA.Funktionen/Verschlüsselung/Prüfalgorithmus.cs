/*
 * Base class for the password rules checked by KomplexePasswörter.Prüfen. Each subclass supplies a
 * message, a weight and the check itself. It sets a severity through the constructor and may
 * change it during Prüfen via AktualisiereSchweregrad.
 */
namespace IXRITRA.Funktionen.Verschlüsselung
{
    public abstract class Prüfalgorithmus
    {
        private Sicherheitshinweis.eSchweregrad _Schweregrad = Sicherheitshinweis.eSchweregrad.Ignoriert;

        public abstract string Hinweis { get; }

        public abstract int Gewichtung { get; }

        public Sicherheitshinweis.eSchweregrad Schweregrad
        {
            get
            {
                return _Schweregrad;
            }
        }

        public Prüfalgorithmus(Sicherheitshinweis.eSchweregrad Schweregrad)
        {
            _Schweregrad = Schweregrad;
        }

        /// <summary>
        /// When called from within Prüfen, the new severity is what KomplexePasswörter counts and
        /// copies into Sicherheitshinweis, because it reads Schweregrad after the check.
        /// </summary>
        protected void AktualisiereSchweregrad(Sicherheitshinweis.eSchweregrad Schweregrad)
        {
            _Schweregrad = Schweregrad;
        }

        public abstract bool Prüfen(string Passwort, KomplexePasswörter kp);
    }
}
