/*
 * Downloads an update package, checks it, and unpacks it. DownloadAndUnzip streams the version's
 * Url to path, overwriting any existing file. ValidateFile then compares the file's size and its
 * Base64-encoded MD5 hash with the version's FileSize and Md5Chksum. Only if both match does Unzip
 * extract the archive on a thread-pool task into a freshly recreated destination and delete the
 * downloaded file.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Net.Http;
using System.Security.Cryptography;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Update;
using Alrinor.Sdk.Common.Public.Update.Enums;

namespace Alrinor.Sdk.Core.Extensions.Update
{
    internal static class ProductVersionExtensions
    {
        internal async static Task<DirectoryInfo> DownloadAndUnzip(this ProductVersion newVersion, string path,string unzipDestination)
        {
            using (var client = new HttpClient())
            {
                using (var stream = await client.GetStreamAsync(newVersion.Url))
                {
                    using (var fileStream = File.Create(path))
                    {
                        await stream.CopyToAsync(fileStream);
                    }
                }
            }

            // On a failed check the downloaded file stays at path, and the thrown Exception names
            // the UpdateFailReason.
            var reason = await ValidateFile(path, newVersion);

            if (reason!= UpdateFailReason.None)
            {
                throw new Exception("Validating file failed with reason "+ reason);
            }

            var directoryInfo = await Unzip(path, unzipDestination);

            return directoryInfo;
        }

        private static async Task<UpdateFailReason> ValidateFile(string path, ProductVersion newVersion)
        {
            var fileInfo = new FileInfo(path);

            // The size check comes first, so a file of the wrong length is rejected without being
            // hashed.
            if (fileInfo.Length != newVersion.FileSize)
            {
                return UpdateFailReason.WrongFileSize;
            }

            using (var fileStream = fileInfo.OpenRead())
            {              
            using (var md5 = MD5.Create())
                {
                    // The whole file is read into one buffer sized to its length before hashing.
                    var buffer= new byte[fileInfo.Length];
                    await fileStream.ReadAsync(buffer, 0, buffer.Length);
                    var hash = md5.ComputeHash(buffer);
                    var hashString = Convert.ToBase64String(hash);

                    if (hashString != newVersion.Md5Chksum)
                    {
                        return UpdateFailReason.WrongMD5;
                    }
                }
            }

            return UpdateFailReason.None;
        }

        private static Task<DirectoryInfo> Unzip(string path, string destination)
        {
            var result = Task.Run(() =>
            {
                // Anything already in the destination is removed, so the result holds only this
                // archive's contents.
                if (Directory.Exists(destination))
                {
                    Directory.Delete(destination, true);
                }

                var directoryInfo = Directory.CreateDirectory(destination);

                var destinationRoot = Path.GetFullPath(directoryInfo.FullName);
                // The trailing separator stops a sibling such as "C:\out2" from passing the prefix
                // check for "C:\out".
                if (!destinationRoot.EndsWith(Path.DirectorySeparatorChar.ToString(), StringComparison.Ordinal))
                {
                    destinationRoot += Path.DirectorySeparatorChar;
                }

                using (var archive = ZipFile.OpenRead(path))
                {
                    foreach (var entry in archive.Entries)
                    {
                        var entryPath = Path.GetFullPath(Path.Combine(destination, entry.FullName));
                        // Any entry whose resolved path leaves the destination, for example
                        // through "..", aborts the extraction with an IOException.
                        if (!entryPath.StartsWith(destinationRoot, StringComparison.OrdinalIgnoreCase))
                        {
                            throw new IOException("Archive entry " + entry.FullName + " lies outside the destination directory");
                        }

                        // An entry with an empty Name is a directory entry and only creates that
                        // folder.
                        if (string.IsNullOrEmpty(entry.Name))
                        {
                            Directory.CreateDirectory(entryPath);
                            continue;
                        }

                        // Parent folders are created first, because ExtractToFile does not create
                        // them.
                        Directory.CreateDirectory(Path.GetDirectoryName(entryPath));
                        entry.ExtractToFile(entryPath);
                    }
                }

                File.Delete(path);

                return directoryInfo;
            });

            return result;
        }
    }
}
