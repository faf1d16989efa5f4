/*
 * Gives COM-visible kinds of update target, with Device as 0 and Component as 1.
 */
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Update.Enums
{
    [ComVisible(true)]
    public enum UpdateType
    {
        Device,
        Component,
    }
}
