using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using Brimeto.Core.Supervisor;
using Brimeto.Types;
using Brimeto.Xnp.Wrapper.Reflection;

namespace Brimeto.Xnp.Wrapper
{
    internal abstract partial class XnpClientHandlerBase
    {
        /// <summary>
        /// The logical connection on an active link: registers this client with the supervisor,
        /// answers a PIN/PUK lock through the callback and unlocks the requested access level.
        /// </summary>
        private IRequestInfo stdConnect( Boolean reconnect, AccessLevelCallback accessLevelCallback, PinPukCallback pinPukCallback )
        {
            RegisterClientToSupervisor2_Response resRegister2;
            IRequestInfo requestInfo = RegisterClientToSupervisor( out resRegister2 );
            if( !requestInfo.IsOk )
            {
                return requestInfo;
            }

            if( pinPukCallback != null )
            {
                requestInfo = SupervisorHandler.UnlockPinPuk( pinPukCallback );
                if( !requestInfo.IsOk )
                {
                    return requestInfo;
                }
            }

            return unlockInstrumentInternal( accessLevelCallback );
        }

        /// <summary>
        /// Loads the protocol assemblies with the given version tag from the additional assembly
        /// paths and search patterns; false when none is found.
        /// </summary>
        private Boolean LoadProtocolAssembly( String versionTag, Int32 versionNumber )
        {
            List<string> paths = AdditionalAssemblyPaths;
            List<string> patterns = AdditionalAssemblySearchPatterns;
            if( paths == null || patterns == null )
            {
                return false;
            }

            var versions = new List<VersionTagAttribute> { new VersionTagAttribute( versionTag, versionNumber ) };
            var assemblies = new List<Assembly>();
            DirectoryInfo[] directories = paths.Select( path => new DirectoryInfo( path ) ).ToArray();
            foreach( string pattern in patterns )
            {
                DeviceSetupHelper.GetProtocolAssemblies( directories, ref assemblies, pattern, versions );
            }

            foreach( Assembly assembly in assemblies )
            {
                DeviceSetupHelper.Load( assembly );
            }
            return assemblies.Count > 0;
        }
    }
}
