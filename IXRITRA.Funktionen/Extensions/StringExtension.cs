using System.Collections.Generic;
using System.Linq;

namespace IXRITRA.Funktionen.Extensions
{
    public static class StringExtension
    {
        /// <summary>
        /// Verwendung von http://de.wikibooks.org/wiki/Algorithmen_und_Datenstrukturen_in_C%2B%2B/_Levenshtein-Distanz
        /// Der Vergleich diese beiden sehr ähnlichen Worte: "Mallaun" und "Mallau", ergibt den Wert 1
        /// Bei diesen beiden: "Müller", "Mueller" den Wert 2
        /// Beim Vergleich: "Mellau" und "Müller" ist der Wert 3 
        /// </summary>
        public static int LevenshteinDistance(this string Source, string Comparer)
        {
                // d[i,j] holds the distance between the first i characters of Source and the first
                // j characters of Comparer. A null argument throws.
                int i, j, cost;
                int[,] d;
                int n = Source.Length;
                int m = Comparer.Length;
                d = new int[n + 1, m + 1];

                // With one side empty, the distance is the other side's length, for example "" and
                // "abc" give 3.
                if (n == 0)
                    return (m);
                if (m == 0)
                    return (n);

                // First column and first row: the cost of deleting or inserting that many
                // characters.
                for (i = 0; i <= n; d[i, 0] = i++) ;
                for (j = 0; j <= m; d[0, j] = j++) ;

                for (i = 1; i <= n; i++)
                {
                    for (j = 1; j <= m; j++)
                    {
                        if (Comparer[j - 1] == Source[i - 1])
                            cost = 0;
                        else
                            cost = 1;

                        // Takes the cheapest of deletion, insertion or substitution. Characters
                        // are compared case-sensitively, so "a" and "A" give 1.
                        d[i, j] = System.Math.Min(
                            System.Math.Min(
                                d[i - 1, j] + 1, d[i, j - 1] + 1),
                            d[i - 1, j - 1] + cost);
                    }
                }
                return (d[n, m]);
        }

        /// <summary>
        /// Erzeugt zur übergebenen Suchzeichenfolge "Source" den Distanzwert zu jedem Datensatz des Array's "Comparer". Gleich 0 ist exakte Übereinstimmung 
        /// ( genauere Beschreibung siehe https://de.wikipedia.org/wiki/Levenshtein-Distanz )
        /// </summary>
        /// <param name="Source">Suchzeichenfolge</param>
        /// <param name="Comparer">Datensätze in denen gesucht werden soll</param>
        public static List<System.Tuple<int, string>> GetDistanceOverview (this string Source, string[] Comparer)
        {
            List<System.Tuple<int, string>> lstErg = new List<System.Tuple<int, string>>();


            foreach (var strComparer in Comparer)
                lstErg.Add(new System.Tuple<int, string>(Source.LevenshteinDistance(strComparer), strComparer));

            // OrderBy is stable, so equal distances keep their input order.
            return lstErg.OrderBy(x => x.Item1).ToList();
        }
    }
}
