/*
 * Gives COM-visible reasons an update can fail. None is 0 and later members count up from 1, so
 * inserting one shifts every later value.
 */
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Update.Enums
{
    [ComVisible(true)]
    public enum UpdateFailReason
    {
        None = 0,
        AlreadyLatest,
        Exception,
        NewVersionIsNull,
        WrongFileSize,
        WrongMD5,
        UpdateInProgress,
        UnableToSelectCorrectProductForThisDevice,
        InvalidOrMissingUpdateLicense,
    }
}
