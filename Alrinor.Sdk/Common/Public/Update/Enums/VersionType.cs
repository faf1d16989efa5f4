/*
 * Gives a COM-visible choice of version, with Current as 0 and Next as 1.
 */
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Update.Enums
{
    [ComVisible(true)]
    public enum VersionType
    {
        Current,
        Next,
    }
}
