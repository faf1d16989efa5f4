using System;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using Xunit;

namespace CsTests
{
    /// <summary>
    /// 012's point-cloud writer as the SX-series driver's CloudScanner uses it, loaded from the
    /// program folder (bin, four levels above tests/CsTests/bin/Debug) beside its native library.
    /// </summary>
    public class RwcxWriterTests
    {
        [DllImport("libc")]
        private static extern IntPtr setlocale(int category, string locale);

        private const int LC_NUMERIC = 1;

        [Fact]
        public void PointLines_UnderTheGermanLocale_KeepTheDecimalPoint()
        {
            string testFolder = Path.GetDirectoryName(typeof(RwcxWriterTests).Assembly.Location);
            Assembly rwcx = Assembly.LoadFrom(Path.GetFullPath(Path.Combine(testFolder, "..", "..", "..", "..", "bin", "RWCXWrapper.dll")));
            string file = Path.GetTempFileName();
            // The C locale of GEO mobile's process: Mono sets it from LANG=de_DE.UTF-8.
            string previous = Marshal.PtrToStringAnsi(setlocale(LC_NUMERIC, null));
            Assert.NotEqual(IntPtr.Zero, setlocale(LC_NUMERIC, "de_DE.UTF-8"));
            try
            {
                object points = Activator.CreateInstance(rwcx.GetType("RWCXWrapper.PointList"));
                points.GetType().GetMethod("Add").Invoke(points, new object[] { 12.5f, -3.25f, 0.5f, (byte)1, (byte)2, (byte)3, (byte)4 });
                object writer = Activator.CreateInstance(rwcx.GetType("RWCXWrapper.RWCXCloudWriter"), file);
                Assert.True((bool)writer.GetType().GetMethod("AddPointToCloud").Invoke(writer, new[] { points }));
                ((IDisposable)writer).Dispose();
                ((IDisposable)points).Dispose();
            }
            finally
            {
                setlocale(LC_NUMERIC, previous);
            }

            Assert.Equal("12.500000 -3.250000 0.500000 1 2 3 4\n", File.ReadAllText(file));
            File.Delete(file);
        }
    }
}
