/*
 * Rates a password against a set of Prüfalgorithmus rules and also generates mixed-class
 * passwords. Prüfen uses either the Ausschließlich list or an instance of every loaded rule type
 * not listed in Ausgeschlossen. Weights of failed rules go into SicherheitsIndex, weights of
 * evaluable rules into HöchsterSicherheitsIndex, and failed rules are stored as Hinweise.
 * getPasswort draws characters in rounds of four, each with one uppercase letter, lowercase
 * letter, digit and special character, then shuffles them.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace IXRITRA.Funktionen.Verschlüsselung
{
    public class KomplexePasswörter : IPasswort
    {
        private Sicherheitshinweis[] _Hinweise;
        /// <summary>
        /// Both scores are sums of rule weights and are never reset, so calling Prüfen again on the
        /// same instance adds to the previous totals.
        /// </summary>
        private int _SicherheitsIndex = 0;
        private int _HöchsterSicherheitsIndex = 0;


        /// <summary>
        /// Nur mit diesen Algoritmen wird geprüft
        /// </summary>
        public List<Prüfalgorithmus> Ausschließlich { get; set; } = new List<Prüfalgorithmus>();

        /// <summary>
        /// Diese Algoritmen werden ausgeschlossen
        /// </summary>
        public List<Prüfalgorithmus> Ausgeschlossen { get; set; } = new List<Prüfalgorithmus>();

        private SichererZufall random = new SichererZufall();
        private int letzterGroßbuchstabe = -1;
        private int letzterKleinbuchstabe = -1;
        private int letzteZiffer = -1;
        private int letztesSonderzeichen = -1;
        /// <summary>
        /// Generators still unused in the current round of four. The list is refilled when empty
        /// and kept across getPasswort calls, so a new password continues the round left by the
        /// previous one.
        /// </summary>
        private List<Func<char>> generator = new List<Func<char>>();

        public KomplexePasswörter()
        {
        }


        public KomplexePasswörter(string Login)
        {
            this.Login = Login;
        }

        public string Login { get; set; }

        public int SicherheitsIndex
        {
            get
            {
                return _SicherheitsIndex;
            }
        }

        public int HöchsterSicherheitsIndex
        {
            get
            {
                return _HöchsterSicherheitsIndex;
            }
        }

        public Sicherheitshinweis[] Hinweise
        {
            get
            {
                return _Hinweise;
            }
        }

        public void Prüfen(string Passwort)
        {
            List<Prüfalgorithmus> LADealgoritmen;

            // A non-empty Ausschließlich list is used as it is, and Ausgeschlossen is then
            // ignored.
            if (Ausschließlich.Count > 0)
            {
                LADealgoritmen = Ausschließlich;
            }
            else
            {
                LADealgoritmen = new List<Prüfalgorithmus>();

                var baseType = typeof(Prüfalgorithmus);
                // Scans every assembly loaded at this moment. Each match other than the base type
                // itself must be concrete and have a public parameterless constructor, or
                // CreateInstance below throws.
                var types = AppDomain.CurrentDomain.GetAssemblies()
                    .SelectMany(x => x.GetTypes())
                    .Where(x => baseType.IsAssignableFrom(x) && !x.Name.Equals(baseType.Name))
                    .ToArray();

                List<Type> lat = new List<Type>();
                foreach (var a in Ausgeschlossen)
                {
                    // Exclusion is by runtime type, so any one instance of a rule class excludes
                    // that whole class.
                    lat.Add(a.GetType());
                }

                foreach (var t in types)
                {
                    if (!lat.Contains(t))
                    {
                        var pa = (Prüfalgorithmus)Activator.CreateInstance(t);
                        LADealgoritmen.Add(pa);
                    }
                }
            }

            var hs = new List<Sicherheitshinweis>();
            foreach (var pa in LADealgoritmen)
            {
                // Prüfen runs before Schweregrad is read, so a rule that changes its severity
                // during the check is counted and reported with the new value.
                if (!pa.Prüfen(Passwort, this))
                {
                    _SicherheitsIndex += pa.Gewichtung;
                    hs.Add(new Sicherheitshinweis(pa));
                }

                // Example: paMindestlänge with a 6-character password adds 3 to both scores. A
                // rule reporting Auswertung_nicht_möglich adds to SicherheitsIndex if it fails but
                // never adds to the maximum.
                if (pa.Schweregrad != Sicherheitshinweis.eSchweregrad.Auswertung_nicht_möglich)
                    _HöchsterSicherheitsIndex += pa.Gewichtung;
            }
            // Most heavily weighted failures come first.
            _Hinweise = hs.OrderByDescending(x => x.Gewichtung).ToArray();
        }


        public string getPasswort(int Länge)
        {
            char[] chars = new char[Länge];

            for (int i = 0; i < chars.Length; i++)
            {
                chars[i] = generiereZeichen();
            }

            // Shuffles by a random sort key, so the class order within each round does not show in
            // the result.
            chars = chars.OrderBy(x => random.Next()).ToArray();
            return String.Join("", chars);
        }

        private char generiereZeichen()
        {
            if (generator.Count == 0)
            {
                generator.Add(generiereGroßbuchstabe);
                generator.Add(generiereKleinbuchstabe);
                generator.Add(generiereZiffer);
                generator.Add(generiereSonderzeichen);
            }

            // Next(Count - 1) returns 0 to Count-2, and Next(0) returns 0 once one generator is
            // left. Traced from a full list, four picks remove all four generators, and the
            // special-character generator, last in the list, is always taken fourth.
            int i = random.Next(generator.Count - 1);

            var ch = generator[i]();

            generator.RemoveAt(i);

            return ch;
        }

        private char generiereGroßbuchstabe()
        {
            int idx;
            do
            {
                // Redrawn while equal to the previous uppercase letter, so this class never
                // repeats its last value; the other generators do the same for their own class.
                idx = random.Next(65, 91); // 65 is inclusive start, 91 is exclusive end
            }
            while (idx == letzterGroßbuchstabe);

            letzterGroßbuchstabe = idx;

            return (char)idx;
        }

        private char generiereKleinbuchstabe()
        {
            int idx;
            do
            {
                idx = random.Next(97, 123); // 97 is inclusive start, 123 is exclusive end
            }
            while (idx == letzterKleinbuchstabe);

            letzterKleinbuchstabe = idx;

            return (Char)idx;
        }

        private char generiereZiffer()
        {
            int idx;
            do
            {
                idx = random.Next(48, 58); // 48 is inclusive start, 58 is exclusive end
            }
            while (idx == letzteZiffer);

            letzteZiffer = idx;

            return (Char)idx;
        }

        private char generiereSonderzeichen()
        {
            int idx;
            do
            {
                idx = random.Next(1, 5); // 1 is inclusive start, 5 is exclusive end
                // Maps a draw of 1 to 4 to one of four special characters. The code is compared
                // with the previous special character, so the same one is never chosen twice in a
                // row.
                switch (idx)
                {
                    case 1:
                        idx = 33; // 33 ist "!"
                        break;
                    case 2:
                        idx = 37; // 37 ist "%"
                        break;
                    case 3:
                        idx = 43; // 43 ist "+"
                        break;
                    case 4:
                        idx = 63; // 63 ist "?"
                        break;

                }

            }
            while (idx == letztesSonderzeichen);

            letztesSonderzeichen = idx;

            return (Char)idx;
        }
    }
}
