using System.Collections.Generic;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// Hands out the feature interfaces a sensor supports.
    /// </summary>
    public interface IBrasatecInterfaceProvider
    {
        T GetInterface<T>() where T : class, IBrasatecInterface;

        TBrasatecInterface GetInterface<TBrasatecInterface>(InterfaceType<TBrasatecInterface> interfaceType) where TBrasatecInterface : class, IBrasatecInterface;

        bool IsSupported(InterfaceType interfaceType);

        bool IsSupported<TBrasatecInterface>() where TBrasatecInterface : class, IBrasatecInterface;

        IEnumerable<InterfaceType> ListSupportedInterfaceTypes();

        IEnumerable<InterfaceType> ListLicensedInterfaceTypes();

        bool IsLicensed(InterfaceType interfaceType);

        bool IsLicensed<TBrasatecInterface>() where TBrasatecInterface : class, IBrasatecInterface;
    }
}
