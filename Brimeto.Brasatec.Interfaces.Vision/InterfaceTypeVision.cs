namespace Brimeto.Brasatec.Interfaces.Vision 
{
    /// <summary>
    /// Defines interface types specifically for the Vision domain.
    /// </summary>
    public class InterfaceTypeVision : InterfaceType
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="name">The name of the interface.</param>
        protected InterfaceTypeVision(string name) : base(name)
        {
        }

        /// <summary>
        /// Static instance for the Vision interface type.
        /// </summary>
        public static readonly InterfaceType<IBrasatecVision> Vision = new InterfaceType<IBrasatecVision>("Vision");
    }
}
