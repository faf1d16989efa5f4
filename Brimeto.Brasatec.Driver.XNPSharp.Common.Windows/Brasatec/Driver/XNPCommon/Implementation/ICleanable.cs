// ReSharper disable once CheckNamespace
namespace Brimeto.Brasatec.Driver.XNPCommon.Implementation
{
    /// <summary>
    /// Implementations reset their own state when Clean is called.
    /// </summary>
    internal interface ICleanable
    {
        void Clean();
    }
}
