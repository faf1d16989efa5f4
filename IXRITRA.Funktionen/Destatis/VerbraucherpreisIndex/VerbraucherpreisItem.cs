/*
 * Holds one index value for a year and month; Monat is 0 when Laden met an unrecognised month
 * name.
 */
namespace IXRITRA.Funktionen.Destatis.VerbraucherpreisIndex
{
    public class VerbraucherpreisItem
    {
        public int Jahr { get; set; }

        public int Monat { get; set; }

        public decimal Value { get; set; }
    }
}
