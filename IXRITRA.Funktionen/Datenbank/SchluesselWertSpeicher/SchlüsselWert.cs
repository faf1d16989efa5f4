/*
 * Plain pair of a string Id and a string Value; by LiteDB convention the Id property serves as the
 * document key.
 */
using LiteDB;
using System;

namespace IXRITRA.Funktionen.Datenbank.SchluesselWertSpeicher
{
    class SchlüsselWert
    {
        public SchlüsselWert()
        {
        }

        internal SchlüsselWert(string Id, string Value)
        {
            this.Id = Id;
            this.Value = Value;
        }

        public String Id { get; set; }
        public String Value { get; set; }
    }
}
