/*
 * Immutable record of one failed password rule, holding its message, severity and weight. The
 * values are copied from the Prüfalgorithmus at construction, so later severity changes on the
 * rule do not affect it.
 */
namespace IXRITRA.Funktionen.Verschlüsselung
{
    public struct Sicherheitshinweis
    {
        public Sicherheitshinweis(Prüfalgorithmus pa)
        {
            this.Hinweis = pa.Hinweis;
            this.Schweregrad = pa.Schweregrad;
            this.Gewichtung = pa.Gewichtung;
        }

        public Sicherheitshinweis(string Hinweis, eSchweregrad schweregrad, int Gewichtung)
        {
            this.Hinweis = Hinweis;
            this.Schweregrad = schweregrad;
            this.Gewichtung = Gewichtung;
        }

        /// <summary>
        /// Auswertung_nicht_möglich marks rules that KomplexePasswörter leaves out of
        /// HöchsterSicherheitsIndex.
        /// </summary>
        public enum eSchweregrad { Ignoriert, Auswertung_nicht_möglich, Hinweis, Kritisch }

        public string Hinweis { get; }

        public eSchweregrad Schweregrad { get; }

        public int Gewichtung { get; }
    }
}
