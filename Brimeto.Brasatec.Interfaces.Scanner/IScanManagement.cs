namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>Defines a scan management configuration.</summary>
    public interface IScanManagement
    {
        /// <summary>Gets the type of scan manager this is.</summary>
        /// <remarks>
        /// You should use the appropriate casting (using the C# keyword <c>as</c> or <c>is</c>) to have access to
        /// specific properties of the derived classes.
        /// </remarks>
        ScanManageType ScanManageType { get; }
    }
}
