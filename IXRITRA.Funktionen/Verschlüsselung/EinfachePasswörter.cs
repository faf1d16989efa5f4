/*
 * Generates digit-only passwords from the cryptographic random source and never places the same
 * digit twice in a row.
 */
using System;

namespace IXRITRA.Funktionen.Verschlüsselung
{
    public class EinfachePasswörter : IPasswort
    {
        private SichererZufall random = new SichererZufall();
        /// <summary>
        /// Code of the last digit produced. It is kept across getPasswort calls, so a new password
        /// also never starts with the digit the previous one ended with.
        /// </summary>
        private int letzteZiffer = -1;


        public string getPasswort(int Länge)
        {
            // Länge 0 yields an empty string; a negative length throws.
            char[] chars = new char[Länge];

            for (int i = 0; i < chars.Length; i++)
            {
                chars[i] = generiereZiffer();
            }

            return String.Join("", chars);
        }

        private char generiereZiffer()
        {
            int idx;
            do
            {
                idx = random.Next(48, 58); // From '0' to '9' in Unicode
            }
            while (idx == letzteZiffer);

            letzteZiffer = idx;

            return (Char)idx;
        }
    }
}
