namespace Brimeto.Brasatec.Interfaces
{
    /// <summary>
    /// Parity of a serial link.
    /// </summary>
    public enum Parity
    {
        None = 0,
        Odd = 1,
        Even = 2,
    }
}
