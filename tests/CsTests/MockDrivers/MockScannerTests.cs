using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Xunit;

namespace CsTests.MockDrivers
{
    public class MockScannerTests
    {
        // The mock scanner as GEO mobile loads it: by file from lib\brasatec\Drivers in the program
        // folder (bin, four levels above tests/CsTests/bin/Debug).
        private static Assembly LoadScannerAssembly()
        {
            string testFolder = Path.GetDirectoryName(typeof(MockScannerTests).Assembly.Location);
            string drivers = Path.Combine(testFolder, "..", "..", "..", "..", "bin", "lib", "brasatec", "Drivers");
            return Assembly.LoadFrom(Path.GetFullPath(Path.Combine(drivers, "Brimeto.Brasatec.Driver.MockScanner.Windows.dll")));
        }

        // The scan steps a spatial interval as the angle it spans at the object distance (150 m
        // at the start): 1.5 m is 0.01 rad, so the mock's 30° x 30° frame (0.5236 rad a side)
        // holds about 52 x 52 points, and the estimate says so.
        [Fact]
        public void SpatialEstimateCountsThePointsOfTheScan()
        {
            Type[] types = LoadScannerAssembly().GetTypes();
            object frame = Activator.CreateInstance(types.Single(t => t.Name == "TypedRectangularScanFrame"), true);
            object resolution = Activator.CreateInstance(types.Single(t => t.Name == "SpatialScanResolution"), true);
            resolution.GetType().GetProperty("IntervalInMeter").SetValue(resolution, 1.5);

            object estimate = types.Single(t => t.Name == "PointScanner").GetMethod("EstimateScan").Invoke(null, new[] { frame, resolution });

            Assert.InRange((int)estimate.GetType().GetProperty("PointsNumberPredicted").GetValue(estimate), 52 * 52, 53 * 53);
        }
    }
}
