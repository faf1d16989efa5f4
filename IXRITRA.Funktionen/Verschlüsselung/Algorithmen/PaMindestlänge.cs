/*
 * Password rule that fails for passwords shorter than 8 characters, rated critical with weight 3.
 * KomplexePasswörter finds it by reflection and creates it through its parameterless constructor.
 */
namespace IXRITRA.Funktionen.Verschlüsselung.Algorithmen
{
    class paMindestlänge : Prüfalgorithmus
    {
        public override string Hinweis
        {
            get
            {
                return "Ein Passwort mit unter 8 Zeichen ist zu kurz.";
            }
        }

        public override int Gewichtung
        {
            get
            {
                return 3;
            }
        }

        public paMindestlänge() : base(Sicherheitshinweis.eSchweregrad.Kritisch)
        {
        }

        public override bool Prüfen(string Passwort, KomplexePasswörter kp)
        {
            // Example: a 7-character password fails and adds 3 to SicherheitsIndex. A null
            // password throws NullReferenceException.
            if (Passwort.Length >= 8)
            {
                return true;
            }
            else
            {
                return false;
            }
        }
    }
}
