namespace Brimeto.Brasatec.Interfaces.Scanner
{
    using Brimeto.Brasatec;

    /// <summary>
    /// The Scanner interface type.
    /// </summary>
    public class InterfaceTypeScanner : InterfaceType
    {
        /// <summary>
        /// The Scanner interface type instance.
        /// </summary>
        public static readonly InterfaceType<IBrasatecScanner> Scanner = new InterfaceType<IBrasatecScanner>("Scanner");

        /// <summary>
        /// Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.InterfaceTypeScanner class.
        /// </summary>
        /// <param name="name">The interface type name.</param>
        protected InterfaceTypeScanner(string name)
            : base(name)
        {
        }
    }
}
