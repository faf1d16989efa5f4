using System.Collections.Generic;
using System.Reflection;

namespace Brimeto.Brasatec.DriverManagement
{
    /// <summary>Registers driver assemblies and creates their drivers.</summary>
    public interface IDriverManager
    {
        IEnumerable<IDriverInformation> RegisterDriverAssembly(Assembly driverAssembly);

        IDriver CreateDriver(IDriverInformation driverInformation);
    }
}
