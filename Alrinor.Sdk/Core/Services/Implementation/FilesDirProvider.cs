using System;
using System.IO;
using Alrinor.Sdk.Common.Internal.Services;

namespace Alrinor.Sdk.Core.Services.Implementation
{
    /// <summary>
    /// Downloaded firmware is kept in the user's local application data.
    /// </summary>
    internal class FilesDirProvider : IFilesDirProvider
    {
        public string CacheDir
        {
            get
            {
                var dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Alrinor.Sdk", "cache");
                Directory.CreateDirectory(dir);
                return dir;
            }
        }
    }
}
