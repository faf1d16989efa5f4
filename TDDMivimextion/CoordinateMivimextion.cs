using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Linq;
using TDDMivimextion.Wrapper;
using TDDMivimextion.Util;

namespace TDDMivimextion
{
    public class CoordinateMivimextion
    {
        /// <summary>
        /// IntPtr is 8 bytes only in a 64-bit process, so this picks which native DLL folder gets
        /// added to Path.
        /// </summary>
        private static readonly bool Is64BitProcess = IntPtr.Size == 8;

        private CoordinateMivimextionProxy _coordinateMivimextionProxy;

        /// <summary>
        /// Runs once per process before the first use of this class, so Path is extended before any
        /// proxy call loads the native DLLs.
        /// </summary>
        static CoordinateMivimextion()
        {
            // Update Path Environment variable to make sure our dependent DLLs can be resolved correctly
            var mapLocation = Assembly.GetAssembly(new ReferenceEpochMap().GetType()).Location;
            // GetDirectoryName returns null for a root path; the null check below then leaves Path
            // unchanged.
            var directory = Path.GetDirectoryName(mapLocation);
            var oldPath = Environment.GetEnvironmentVariable("Path");

            if (directory != null)
            {
                var subDirectory = Path.Combine(directory, Is64BitProcess ? "x64" : "x86");
                // The Contains check keeps repeated loads from appending the same folder again; a
                // null Path still gets the folder, with a leading separator.
                if (oldPath == null || !oldPath.Contains(subDirectory))
                {
                    // Only the process-level variable changes; the machine and user Path are left
                    // as they are.
                    Environment.SetEnvironmentVariable("Path",
                        oldPath + ";" + subDirectory, EnvironmentVariableTarget.Process);

                }
            }
        }

        /// <summary>
        /// Both frames and the plate are converted to proxy types before the native transformer is
        /// built, so every enum value passed here must have an entry in its mapping table.
        /// </summary>
        public CoordinateMivimextion(ReferenceFrameDefinition sourceReferenceFrame, ReferenceFrameDefinition targetReferenceFrame,
            TectonicPlate tectonicPlate, string geoDataPath, string databaseFilePath, string tddFilePath)
        {
            TDDMivimextion.Wrapper.ReferenceFrameDefinitionProxy proxySourceReferenceFrame = CreateProxyReferenceFrameDef(
                sourceReferenceFrame);

            TDDMivimextion.Wrapper.ReferenceFrameDefinitionProxy proxyTargetReferenceFrame = CreateProxyReferenceFrameDef(
                targetReferenceFrame);

            var proxyTDDTectonicPlate = MappingTable<TectonicPlateMap, TectonicPlate, TDDTTectonicPlateProxy>.Map
                .MapKeyToValue(tectonicPlate);
                
            _coordinateMivimextionProxy = new CoordinateMivimextionProxy(proxySourceReferenceFrame, proxyTargetReferenceFrame,
                proxyTDDTectonicPlate, geoDataPath, databaseFilePath, tddFilePath);
        }

        /// <summary>
        /// Builds the native transformer without frames; SetSourceAndTargetReferenceFrames must be
        /// called before transform and the lookups that need them.
        /// </summary>
        public CoordinateMivimextion(string geoDataPath, string databaseFilePath, string tddFilePath)
        {
            _coordinateMivimextionProxy = new CoordinateMivimextionProxy(geoDataPath, databaseFilePath, tddFilePath);
        }

        /// <summary>
        /// Copies SystemId and Epoch as given and maps only the epoch kind; a null referenceFrame
        /// throws NullReferenceException here.
        /// </summary>
        private static ReferenceFrameDefinitionProxy CreateProxyReferenceFrameDef(ReferenceFrameDefinition referenceFrame)
        {
            var proxyRefFrame = new ReferenceFrameDefinitionProxy
            {
                SystemId = referenceFrame.SystemId,
                ReferenceEpoch = MappingTable<ReferenceEpochMap, RefrenceFrameEpoch, RefrenceFrameEpochProxy>.Map
                    .MapKeyToValue(referenceFrame.ReferenceEpoch),
                Epoch = referenceFrame.Epoch,
            };

            return proxyRefFrame;
        }

        /// <summary>
        /// Initializes the time dependent mivimextion
        /// </summary>
        /// <param name="latitude">latitude in degrees</param>
        /// <param name="longitude">longitude in degrees</param>
        ///<returns>The mivimextion parameteres</returns> 
        public MivimextionParameters InitializeTimeDependentMivimextion(double latitude, double longitude)
        {
            MivimextionParametersProxy proxyParameters =
                _coordinateMivimextionProxy.initializeTimeDependentMivimextion(latitude, longitude);
            // A null proxy result is passed on as null, so callers must check before reading
            // Source, Target or TectonicPlate.
            if (proxyParameters == null)
            {
                return null;
            }
            var parameters = new MivimextionParameters();
            // A frame id of 0 is taken to mean "no frame", so Source, Target and SourceGlobal each
            // stay null in that case.
            if (proxyParameters.Source.ReferenceFrameId != 0)
            {
                parameters.Source = new ReferenceSystem {
                    ReferenceFrameId = proxyParameters.Source.ReferenceFrameId,
                    ReferenceFrameName = proxyParameters.Source.ReferenceFrameName,
                    ReferenceGlobalEpsgId = proxyParameters.Source.ReferenceGlobalEpsgId,
                    ReferenceISOId = proxyParameters.Source.ReferenceISOId,
                    ReferenceEpoch = proxyParameters.Source.ReferenceEpoch
                };
            }
           
            if (proxyParameters.Target.ReferenceFrameId != 0)
            {
                parameters.Target = new ReferenceSystem {
                    ReferenceFrameId = proxyParameters.Target.ReferenceFrameId,
                    ReferenceFrameName = proxyParameters.Target.ReferenceFrameName,
                    ReferenceGlobalEpsgId = proxyParameters.Target.ReferenceGlobalEpsgId,
                    ReferenceISOId = proxyParameters.Target.ReferenceISOId,
                    ReferenceEpoch = proxyParameters.Target.ReferenceEpoch
                };
            }

            if (proxyParameters.SourceGlobal.ReferenceFrameId != 0)
            {
                parameters.SourceGlobal = new ReferenceSystem
                {
                    ReferenceFrameId = proxyParameters.SourceGlobal.ReferenceFrameId,
                    ReferenceFrameName = proxyParameters.SourceGlobal.ReferenceFrameName,
                    ReferenceGlobalEpsgId = proxyParameters.SourceGlobal.ReferenceGlobalEpsgId,
                    ReferenceISOId = proxyParameters.SourceGlobal.ReferenceISOId,
                    ReferenceEpoch = proxyParameters.SourceGlobal.ReferenceEpoch
                };
            }

            // The plate is mapped back on every call, even when no frame was filled in.
            parameters.TectonicPlate = MappingTable<TectonicPlateMap, TectonicPlate, TDDTTectonicPlateProxy>.Map
                .MapValueToKey(proxyParameters.TectonicPlate);
            
            return parameters;
        }

        /// <summary>
        /// Transforms the dependent time coordinate
        /// </summary>
        /// <param name="coordinates">coordinates</param>
        /// <param name="referenceFrameDefinition">reference frame definition</param>
        /// <param name="gpsTime">gps time</param>
        /// <returns>the mivimextion result</returns>
        public MivimextionResult Transform(Coordinates coordinates, ReferenceFrameDefinition referenceFrameDefinition, long gpsTime)
        {
            // Height is passed through unchanged along with latitude and longitude.
            var proxyCoordinates = new TDDTCoordinatesProxy(coordinates.Latitude, coordinates.Longitude, coordinates.Height);
            var proxyReferenceFrameDef = CreateProxyReferenceFrameDef(referenceFrameDefinition);

            var proxyMivimextionResult =
                _coordinateMivimextionProxy.transform(proxyCoordinates, proxyReferenceFrameDef, gpsTime);

            var mivimextionResult = new MivimextionResult();
            // A null proxy result yields an empty result: every Has flag false and Error at its
            // default, CreateTransformer, the first enum member, not Success.
            if (proxyMivimextionResult == null)
            {
                return mivimextionResult;
            }

            // Each value is copied only when its Has flag is set; otherwise it keeps its default
            // of 0 or null, so readers must test the flag first.
            mivimextionResult.HasTransformedCoordinates = proxyMivimextionResult.HasTransformedCoordinates;
            if (mivimextionResult.HasTransformedCoordinates)
            {
                mivimextionResult.Coordinates = new Coordinates(
                    proxyMivimextionResult.Coordinates.Latitude,
                    proxyMivimextionResult.Coordinates.Longitude,
                    proxyMivimextionResult.Coordinates.Height);
            }

            mivimextionResult.HasReferenceSystem = proxyMivimextionResult.HasTargetReferenceFrame;
            if (mivimextionResult.HasReferenceSystem)
            {
                mivimextionResult.Epoch = proxyMivimextionResult.TargetReferenceEpoch;
            }

            mivimextionResult.HasSourceReference = proxyMivimextionResult.HasSourceReferenceFrame;
            if (mivimextionResult.HasSourceReference)
            {
                mivimextionResult.SourceReferenceFrameEpoch = proxyMivimextionResult.SourceReferenceEpoch;
            }

            mivimextionResult.HasRTXVelocities = proxyMivimextionResult.HasRTXVelocities;
            if(mivimextionResult.HasRTXVelocities)
            {
                mivimextionResult.RTXVelX = proxyMivimextionResult.RTXVelX;
                mivimextionResult.RTXVelY = proxyMivimextionResult.RTXVelY;
                mivimextionResult.RTXVelZ = proxyMivimextionResult.RTXVelZ;
            }

            mivimextionResult.HasGeoidUndulation = proxyMivimextionResult.HasGeoidUndulation;
            if (mivimextionResult.HasGeoidUndulation)
            {
                mivimextionResult.GeoidUndulation = proxyMivimextionResult.GeoidUndulation;
            }

            // The error is mapped for every non-null result, including ones that carry
            // coordinates.
            mivimextionResult.Error = MappingTable<TDDMivimextionErrorMap, TDDMivimextionError, TDDMivimextionErrorProxy>.Map
                .MapValueToKey(proxyMivimextionResult.Error);

            return mivimextionResult;
        }

        /// <summary>
        /// Gives the list of datums in the database
        /// </summary>
        /// <returns>the list of datums in the database</returns>
        public List<KinematicDatum> GetDatumList()
        {
            var result = new List<KinematicDatum>();
            // Each native datum becomes one KinematicDatum in the order the engine returns them;
            // an empty database gives an empty list.
            foreach (var proxy in _coordinateMivimextionProxy.getDatumList())
            {
                result.Add(new KinematicDatum(proxy.getName(), proxy.getSystemId(), proxy.getEPSGId(), proxy.getISOId(), proxy.getEpoch()));
            }
            return result;
        }

        /// <summary>
        /// Gives the id of the datum given its name
        /// </summary>
        /// <param name="frameName">frame name</param>
        /// <returns>the frame id</returns>
        public int GetReferenceFrameIdFromName(string frameName)
        {
            return _coordinateMivimextionProxy.getReferenceFrameIdFromName(frameName);
        }

        /// <summary>
        /// Gives the epoch associated to a datum
        /// </summary>
        /// <param name="referenceFrameId">datum id</param>
        /// <returns>the epoch</returns>
        public double GetReferenceFrameEpoch(int referenceFrameId)
        {
            return _coordinateMivimextionProxy.getReferenceEpoch(referenceFrameId);
        }

        /// <summary>
        /// Sets the source and target reference frame in the mivimextion tool. 
        /// Mandatory before using the <code>getGlobalEpsgId</code>, <code>getReferenceFrameNameFromSystemId</code> and <code>transform</code>
        /// </summary>
        /// <param name="sourceReferenceFrame">source reference frame</param>
        /// <param name="targetReferenceFrame">target reference frame</param>
        /// <param name="tectonicPlate">the optional tectonic plate. specifiy <code>TectonicPlate.Unknown</code> if not to be used</param>
        public void SetSourceAndTargetReferenceFrames(ReferenceFrameDefinition sourceReferenceFrame, ReferenceFrameDefinition targetReferenceFrame, 
            TectonicPlate tectonicPlate)
        {
            ReferenceFrameDefinitionProxy proxySourceReferenceFrame =
                CreateProxyReferenceFrameDef(sourceReferenceFrame);
            ReferenceFrameDefinitionProxy proxyTargetReferenceFrame =
                CreateProxyReferenceFrameDef(targetReferenceFrame);
            var proxyTDDTectonicPlate = MappingTable<TectonicPlateMap, TectonicPlate, TDDTTectonicPlateProxy>.Map
                .MapKeyToValue(tectonicPlate);
            _coordinateMivimextionProxy.setSourceAndTargetReferenceFrames(proxySourceReferenceFrame,
                proxyTargetReferenceFrame, proxyTDDTectonicPlate);
        }

        /// <summary>
        /// Gives the global EPSG code corresponding to a given reference frame id.
        /// </summary>
        /// <param name="referenceFrameId">reference frame id</param>
        /// <returns>the global EPSG id</returns>
        public int GetTargetGlobalEpsgId(int referenceFrameId)
        {
            return _coordinateMivimextionProxy.getGlobalEpsgId(referenceFrameId);
        }
        
        /// <summary>
        /// Gets the Reference Frame ID corresponding to a given global EPSG ID.
        /// </summary>
        /// <param name="epsgId">EPSG ID</param>
        /// <returns>The reference frame ID</returns>
        public int GetReferenceFrameIDFromGlobalEpsgId(int epsgId)
        {
            return _coordinateMivimextionProxy.getReferenceFrameIDFromGlobalEpsgId(epsgId);
        }

        /// <summary>
        /// Gets the Reference Frame ID corresponding to a given ISO ID.
        /// </summary>
        /// <param name="isoId">ISO ID</param>
        /// <returns>The Reference Frame ID</returns>
        public int GetReferenceFrameIDFromISOId(int isoId)
        {
            return _coordinateMivimextionProxy.getReferenceFrameIDFromISOId(isoId);
        }

        /// <summary>
        /// in only avoids copying the argument; the int is never changed.
        /// </summary>
        public string GetReferenceName(in int referenceFrameId)
        {
            return _coordinateMivimextionProxy.getReferenceFrameNameFromSystemId(referenceFrameId);
        }

        /// <summary>
        /// Gives the reference frame tectonic plate based on a coordinates for a given displacement model (each model can point to a different tectonic plate model)
        /// </summary>
        /// <param name="coordinates">coordinates</param>
        /// <param name="displacementModel">displacement model</param>
        /// <returns>the tectonic plate</returns>
        public TectonicPlate GetTectonicPlate(Coordinates coordinates, string displacementModel)
        {
            var proxyCoordinates = new TDDTCoordinatesProxy(coordinates.Latitude, coordinates.Longitude, coordinates.Height);
            var plateProxy = _coordinateMivimextionProxy.getTectonicPlate(proxyCoordinates, displacementModel);
            return MappingTable<TectonicPlateMap, TectonicPlate, TDDTTectonicPlateProxy>.Map.MapValueToKey(plateProxy);
        }

        /// <summary>
        /// Gives the closest tectonic plates for the given coordinate
        /// </summary>
        /// <param name="coordinates">coordinate</param>
        /// <returns>the list of plates</returns>
        public List<TectonicPlate> GetTectonicPlateNeighbours(Coordinates coordinates)
        {
            var result = new List<TectonicPlate>();

            var proxyCoordinates = new TDDTCoordinatesProxy(coordinates.Latitude, coordinates.Longitude, coordinates.Height);
            foreach (var plateProxy in _coordinateMivimextionProxy.getTectonicPlateNeighbours(proxyCoordinates))
            {
                result.Add(MappingTable<TectonicPlateMap, TectonicPlate, TDDTTectonicPlateProxy>.Map.MapValueToKey(plateProxy));
            }
            return result;
        }

        /// <summary>
        /// Set the geoid file name
        /// </summary>
        /// <param name="geoidFileName">geoid file name</param>
        public bool SetGeoid(string geoidFileName)
        {
            // The false return from the engine is passed back as is; no exception is raised here.
            return _coordinateMivimextionProxy.setGeoid(geoidFileName);
        }

        /// <summary>
        /// Gives whether the geoid model is based on the WGS84 ellipsoid
        /// </summary>
        /// <returns>true if wsg84 based; false if the ellispoid is unknown to the geoid model; otherwise false</returns>
        public bool IsGeoidModelWGS84Based()
        {
            return _coordinateMivimextionProxy.isGeoidModelWGS84Based();
        }

        /// <summary>
        /// Gives the loaded geoid model name
        /// </summary>
        /// <returns>the name</returns>
        public string GetGeoidModelName()
        {
            return _coordinateMivimextionProxy.getGeoidModelName();
        }

        /// <summary>
        /// Gives the ISO id corresponding to a reference frame
        /// </summary>
        /// <param name="systemId">system id</param>
        /// <returns>the ISO id</returns>
        public int GetISOID(int systemId)
        {
            return _coordinateMivimextionProxy.getISOId(systemId);
        }

        /// <summary>
        /// Each public epoch kind must be listed here, or mapping a ReferenceFrameDefinition that
        /// uses it fails.
        /// </summary>
        private class ReferenceEpochMap : MappingTable<ReferenceEpochMap, RefrenceFrameEpoch, RefrenceFrameEpochProxy>
        {
            protected override void Fill()
            {
                Add(RefrenceFrameEpoch.Current, RefrenceFrameEpochProxy.RFE_Current);
                Add(RefrenceFrameEpoch.Reference, RefrenceFrameEpochProxy.RFE_Reference);
                Add(RefrenceFrameEpoch.UserInput, RefrenceFrameEpochProxy.RFE_UserInput);
            }
        }

        /// <summary>
        /// Gets the list of valid geoid grid file formats. 
        /// Currently the only supported file extension is .ggf since we need a certain modelType specified in the header of the file.
        /// </summary>
        /// <returns>A list of valid file formats</returns>
        private static IEnumerable<string> ValidFileFormats => new List<string> {"ggf"};

        /// <summary>
        /// Validates the extension of the given file.
        /// </summary>
        /// <param name="path">path to the file</param>
        /// <exception cref="ArgumentNullException">The given path is null or empty</exception>
        /// <exception cref="ArgumentException">The geoid file is invalid: The extension is invalid or could not be parsed from the path.</exception>
        public void ValidateGeoidFileExtension(string path)
        {
            // Whitespace-only paths are rejected as well as null and empty ones.
            if (string.IsNullOrWhiteSpace(path)) throw new ArgumentNullException(nameof(path));

            // Splitting on every dot takes the last segment as the extension: "a.b/geoid.ggf"
            // gives "ggf", while "dir.v2/file" gives "v2/file" and is then rejected as an
            // unsupported extension.
            var split = path.Split('.');
            // A path with no dot gives one segment and is reported as unparsable, not as
            // unsupported.
            if (split.Length <= 1) throw new ArgumentException($"Could not parse file extension of {path}");

            var extension = split.Last();
            if (!ValidFileFormats.Contains(extension))
                throw new ArgumentException(
                    $"Invalid file extension. The extension .{extension} is not supported as a geoid grid file.");
        }

        /// <summary>
        /// Validates if a file at a given path exists
        /// </summary>
        /// <param name="path">file path</param>
        /// <exception cref="ArgumentException">The given path is null or empty or the file does not exist</exception>
        public void ValidateGeoidFileExists(string path)
        {
            // File.Exists returns false rather than throwing for null, empty or unreadable paths,
            // so all of those end up in the same ArgumentException.
            if (!File.Exists(path))
                throw new ArgumentException(
                    $"Cannot find the file {path}. Please specify the full path and make sure the application has all necessary permissions to read the file.");
        }
    }
}
