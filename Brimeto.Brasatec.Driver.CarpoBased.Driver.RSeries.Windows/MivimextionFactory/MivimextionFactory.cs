/*
 * Adapts one shared CoordinateMivimextion to IMivimextionFactory, converting driver enums and
 * parameter types into TDDMivimextion types and back. The constructor keeps the geo data path and
 * builds that instance. Initialize, Transform and most frame lookups first test that the directory
 * exists; if it does not, they return a sentinel (null, -1, an empty string or a failed result)
 * without touching the instance. Initialize is the only method that passes a target frame and a
 * tectonic plate, while Transform passes only a source frame. Plates cross in both directions
 * through the nested TectonicPlateMapping table, and the geoid methods, GetISOId and
 * GetTectonicPlateNeighbours forward without the directory test.
 */
namespace MivimextionFactory
{
    using System;

    using System.IO;

    using System.Linq;

    using System.Collections.Generic;

    using Brimeto.Brasatec.DriverCommon;

    using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss;

    using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

    using RefrenceFrameEpoch = TDDMivimextion.RefrenceFrameEpoch;

    using MivimextionParameters = Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.MivimextionParameters;

    using Coordinates = TDDMivimextion.Coordinates;

    using CoordinateMivimextion = TDDMivimextion.CoordinateMivimextion;

    /// <summary>
    /// Mivimextion factory implementation
    /// </summary>
    public class MivimextionFactory : IMivimextionFactory
    {
        #region Fields

        /// <summary>
        /// Path to directory where all geo data files are located.
        /// </summary>
        private readonly string geoDataPath; 

        /// <summary>
        /// The coordinate mivimextion
        /// </summary>
        private CoordinateMivimextion coordinateMivimextion;

        #endregion

        #region IMivimextionFactory implementation

        /// <summary>
        /// Create an instance of mivimextion factory
        /// </summary>
        /// <param name="geoDataPath">The geo data path</param>
        /// <param name="databaseFilePath">The database file path</param>
        /// <param name="tddFilePath">he TDD file path</param>
        public MivimextionFactory(string geoDataPath, string databaseFilePath, string tddFilePath)
        {
            // The path is kept only for the Directory.Exists tests, which run on every guarded
            // call rather than once here, so a directory created or deleted after construction
            // changes later results.
            this.geoDataPath = geoDataPath;
            // No path is validated before this call, and this one instance is reused by every
            // method below, so Initialize, Transform and the geoid methods all act on the same
            // object.
            coordinateMivimextion = new CoordinateMivimextion(geoDataPath, databaseFilePath, tddFilePath);
        }

        /// <summary>
        /// Initializes the specified latitude.
        /// </summary>
        /// <param name="latitude">The latitude.</param> 
        /// <param name="longitude">The longitude.</param>
        /// <param name="sourceFrameID">The source frame identifier.</param>
        /// <param name="sourceEpochMode">The source epoch mode.</param>
        /// <param name="userSourceEpoch">The user source epoch.</param>
        /// <param name="targetFrameID">The target frame identifier.</param>
        /// <param name="targetEpochMode">The target epoch mode.</param>
        /// <param name="userTargetEpoch">The user target epoch.</param>
        /// <param name="tectonicPlate">The tectonic plate.</param>
        /// <returns>MivimextionParameters object or null if failed to initilize.</returns>
        public Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.MivimextionParameters Initialize(double latitude, double longitude, int sourceFrameID, ReferenceFrameEpoch sourceEpochMode, double userSourceEpoch, int targetFrameID, ReferenceFrameEpoch targetEpochMode, double userTargetEpoch, TectonicPlate tectonicPlate)
        {
            // Returning here happens before the epoch parsing and before
            // SetSourceAndTargetReferenceFrames, so a missing directory leaves the shared instance
            // as it was and looks to the caller like any other failed initialization.
            if (!Directory.Exists(geoDataPath))
            {
                return null;
            }

            // The epoch mode crosses enums by member name, not by number:
            // sourceEpochMode.ToString() is parsed as a RefrenceFrameEpoch name, so a name missing
            // from that enum makes Enum.Parse throw ArgumentException. An undefined numeric value
            // prints as digits and is parsed back as that same number; for example, an unnamed
            // value 5 becomes the string "5" and then (RefrenceFrameEpoch)5.
            var mivimextionSrcData = new TDDMivimextion.ReferenceFrameDefinition
                                            {
                                                SystemId = sourceFrameID,
                                                Epoch = userSourceEpoch,
                                                ReferenceEpoch =
                                                    (RefrenceFrameEpoch)
                                                    Enum.Parse(typeof(RefrenceFrameEpoch), sourceEpochMode.ToString())
                                            };

            // The target epoch uses the same name-based conversion; both parses finish before
            // anything is handed to the shared instance, so a throw here changes no state.
            var mivimextionDstData = new TDDMivimextion.ReferenceFrameDefinition
                                            {
                                                SystemId = targetFrameID,
                                                Epoch = userTargetEpoch,
                                                ReferenceEpoch =
                                                    (RefrenceFrameEpoch)
                                                    Enum.Parse(typeof(RefrenceFrameEpoch), targetEpochMode.ToString())
                                            };

            // Source frame, target frame and plate are set together in one call; the plate is
            // translated key to value through TectonicPlateMapping, the opposite direction to the
            // result conversion further down.
            coordinateMivimextion.SetSourceAndTargetReferenceFrames(mivimextionSrcData, mivimextionDstData, MappingTable<TectonicPlateMapping, Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate, TDDMivimextion.TectonicPlate>.Map.MapKeyToValue(tectonicPlate));

            // Only latitude and longitude are passed; a null result is the library's failure
            // signal and is passed on as null, with no partial parameters returned.
            var mivimextionResult = coordinateMivimextion.InitializeTimeDependentMivimextion(latitude, longitude);

            if (mivimextionResult == null)
            {
                return null;
            }

            // Source, Target and SourceGlobal are each converted only when present, so an absent
            // one leaves that property at the default of a freshly constructed
            // MivimextionParameters instead of reaching GetRefSystem with null.
            var resultToReturn = new Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.MivimextionParameters();

            if (mivimextionResult.Source != null)
            {
                resultToReturn.Source = GetRefSystem(mivimextionResult.Source);
            }

            if (mivimextionResult.Target != null)
            {
                resultToReturn.Target = GetRefSystem(mivimextionResult.Target);
            }

            if (mivimextionResult.SourceGlobal != null)
            {
                resultToReturn.SourceGlobal = GetRefSystem(mivimextionResult.SourceGlobal);
            }

            // The plate reported back comes from the library's result, mapped value to key, not
            // from the tectonicPlate argument.
            resultToReturn.TectonicPlate = MappingTable<TectonicPlateMapping, Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate, TDDMivimextion.TectonicPlate>.Map.MapValueToKey(mivimextionResult.TectonicPlate);

            return resultToReturn;
        }

        /// <summary>
        /// Gets the reference system.
        /// </summary>
        /// <param name="referenceSystem">The reference system.</param>
        /// <returns>ReferenceSystemParams object</returns>
        private static ReferenceSystemParams GetRefSystem(TDDMivimextion.ReferenceSystem referenceSystem)
        {
            // The five members are copied one by one, so a member added to either type is not
            // carried across unless it is added here; callers must pass a non-null
            // referenceSystem.
            return new ReferenceSystemParams
            {
                ReferenceFrameId = referenceSystem.ReferenceFrameId,
                ReferenceFrameName = referenceSystem.ReferenceFrameName,
                ReferenceGlobalEpsgId = referenceSystem.ReferenceGlobalEpsgId,
                ReferenceISOId = referenceSystem.ReferenceISOId,
                ReferenceEpoch = referenceSystem.ReferenceEpoch
            };
        }


        /// <summary>
        /// Gets the reference epoch.
        /// </summary>
        /// <param name="referenceFrameID">The reference frame identifier.</param>
        /// <returns>reference epoch</returns>
        public double GetReferenceEpoch(int referenceFrameID)
        {
            // -1 stands for a missing directory; otherwise the epoch from the library is returned
            // unchanged.
            if (!Directory.Exists(geoDataPath))
            {
                return -1;
            }

            return coordinateMivimextion.GetReferenceFrameEpoch(referenceFrameID);
        }

        /// <summary>
        /// Gets the target global epsg identifier.
        /// </summary>
        /// <param name="referenceFrameID">The reference frame identifier.</param>
        /// <returns>EPSG Identifier</returns>
        public int GetGlobalEpsgId(int referenceFrameID)
        {
            // Uses the same -1 sentinel as GetReferenceEpoch.
            if (!Directory.Exists(geoDataPath))
            {
                return -1;
            }

            // The frame ID is passed as is to GetTargetGlobalEpsgId, and its result is returned
            // unchanged.
            return coordinateMivimextion.GetTargetGlobalEpsgId(referenceFrameID);
        }

        /// <summary>
        /// Gets the reference frame identifier from epsg identifier.
        /// </summary>
        /// <param name="epsgId">The epsg identifier.</param> 
        ///    /// <returns>reference frame id</returns>
        public int GetReferenceFrameIDFromGlobalEpsgId(int epsgId)
        {
            // -1 here means the directory is missing; a result from the library is returned
            // unchanged.
            if (!Directory.Exists(geoDataPath))
            {
                return -1;
            }

            return coordinateMivimextion.GetReferenceFrameIDFromGlobalEpsgId(epsgId);
        }

        /// <summary>
        /// Gets the reference frame identifier from iso identifier.
        /// </summary>
        /// <param name="isoId">The iso identifier.</param>
        /// <returns>reference frame id</returns>
        public int GetReferenceFrameIDFromISOId(int isoId)
        {
            // Uses the same guard and -1 sentinel as the EPSG lookup above.
            if (!Directory.Exists(geoDataPath))
            {
                return -1;
            }

            return coordinateMivimextion.GetReferenceFrameIDFromISOId(isoId);
        }

        /// <summary>
        /// Gets the name of the reference.
        /// </summary>
        /// <param name="referenceFrameId">The reference frame id.</param>
        /// <returns>reference name</returns>
        public string GetReferenceName(int referenceFrameId)
        {
            // An empty string, rather than null, is the sentinel for a missing directory.
            if (!Directory.Exists(geoDataPath))
            {
                return string.Empty;
            }

            // referenceFrameId is passed by ref, so the library may overwrite it, but only this
            // method's copy of the parameter changes; the caller's variable is never affected.
            return coordinateMivimextion.GetReferenceName(ref referenceFrameId);
        }

        /// <summary>
        /// Gets the tectonic plate neighbours.
        /// </summary>
        /// <param name="latitude">The latitude.</param>
        /// <param name="longitude">The longitude.</param>
        /// <param name="height">The height.</param>
        /// <returns>list of neighbor tectonic tectonic plate</returns>
        public IEnumerable<Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate> GetTectonicPlateNeighbours(in double latitude, in double longitude, in double height)
        {
            // Unlike the frame methods, this has no directory test; height is passed along with
            // the position.
            List<TDDMivimextion.TectonicPlate> resultToReturn = coordinateMivimextion.GetTectonicPlateNeighbours(new Coordinates(latitude, longitude, height));

            // Each library plate is mapped value to key, and ToList runs the mapping at once, so
            // the caller gets a new, fully built list. An empty library list yields an empty one,
            // and a null one would make Select throw ArgumentNullException.
            return resultToReturn.Select(tectonicPlate => MappingTable<TectonicPlateMapping, Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate, TDDMivimextion.TectonicPlate>.Map.MapValueToKey(tectonicPlate)).ToList();
        }

        /// <summary>
        /// Initializes the geoid transformer.
        /// </summary>
        /// <param name="geoidGridFileFullPath">The geoid grid file full path.</param>
        /// <returns>success or failure</returns>
        public bool InitializeGeoidTransformer(string geoidGridFileFullPath)
        {
            // The grid path is handed over without the geo data directory test, and the success
            // flag comes straight from SetGeoid.
            return coordinateMivimextion.SetGeoid(geoidGridFileFullPath);
        }

        /// <summary>
        /// Determines whether [is geoid model wgs84 based]
        /// </summary>
        /// <returns>success or failure</returns>
        public bool IsGeoidModelWGS84Based()
        {
            // The shared instance answers this without the directory test, as with the other geoid
            // calls.
            return coordinateMivimextion.IsGeoidModelWGS84Based();
        }

        /// <summary>
        /// Validates the geoid file extension. No error is reorted if Extension is valid
        /// </summary>
        /// <param name="value">Geoid file name with extension. Can be full path also.</param>
        public void ValidateGeoidFileExtension(string value)
        {
            // Nothing here catches or translates errors, so whatever the library raises for a bad
            // extension reaches the caller unchanged.
            coordinateMivimextion.ValidateGeoidFileExtension(value);
        }

        /// <summary>
        /// Validates the geoid file exists. No error is reorted if file is found
        /// </summary>
        /// <param name="value">Geoid file name with extension. Can be full path also.</param>
        public void ValidateGeoidFileExists(string value)
        {
            // This is the same pass-through as the extension check: any error from the library
            // propagates as is.
            coordinateMivimextion.ValidateGeoidFileExists(value);
        }

        /// <summary>
        /// Gets the geoid model name.
        /// </summary>
        /// <returns>geoid model name</returns>
        public string GetGeoidModelName()
        {
            return coordinateMivimextion.GetGeoidModelName();
        }

        /// <summary>
        /// Gets the iso identifier.
        /// </summary>
        /// <param name="systemId">The system identifier.</param>
        /// <returns>ISO Id</returns>
        public int GetISOId(int systemId)
        {
            // Unlike the other frame lookups, this has no directory test, so the library is called
            // even when geoDataPath is missing.
            return coordinateMivimextion.GetISOID(systemId);
        }

        /// <summary>
        /// Converts one position from the given source frame and epoch through the shared instance
        /// and packs the outcome into a MivimextionResult, whose NaN fields mark anything not
        /// produced.
        /// </summary>
        public Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.MivimextionResult Transform(int sourceFrameID, in double srcEpoch, in double srcL, in double srcG, in double srcH, long gpsTime)
        {
            var output = new Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.MivimextionResult();

            // The result starts as a complete failure: all numbers NaN, target epoch -1 and the
            // source epoch echoing srcEpoch. The missing-directory path returns exactly this.
            output.success = false;
            output.destL = double.NaN;
            output.destG = double.NaN;
            output.destH = double.NaN;
            output.velocityX = double.NaN;
            output.velocityY = double.NaN;
            output.velocityZ = double.NaN;
            output.geoidUndulation = double.NaN;
            output.sourceEpochUsed = srcEpoch;
            output.targetEpochUsed = -1;

            if (!Directory.Exists(geoDataPath))
            {
                return output;
            }

            // Only SystemId and Epoch are set, ReferenceEpoch keeps its default, and no target
            // frame is passed on this call.
            var coordinateTransformer = coordinateMivimextion.Transform(new Coordinates(srcL, srcG, srcH), new TDDMivimextion.ReferenceFrameDefinition
                                                                                                                  {
                                                                                                                      Epoch = srcEpoch,
                                                                                                                      SystemId = sourceFrameID
                                                                                                                  }, gpsTime);

            // Coordinates are copied only when the library flags them; otherwise the three dest
            // fields keep NaN.
            if (coordinateTransformer.HasTransformedCoordinates)
            {
                output.destL = coordinateTransformer.Coordinates.Latitude;
                output.destG = coordinateTransformer.Coordinates.Longitude;
                output.destH = coordinateTransformer.Coordinates.Height;
            }

            // Velocities are a separate group with their own flag, so the result can carry
            // coordinates without velocities or the other way round.
            if (coordinateTransformer.HasRTXVelocities)
            {
                output.velocityX = coordinateTransformer.RTXVelX;
                output.velocityY = coordinateTransformer.RTXVelY;
                output.velocityZ = coordinateTransformer.RTXVelZ;
            }

            // Geoid undulation likewise stays NaN unless the library flags it.
            if (coordinateTransformer.HasGeoidUndulation)
            {
                output.geoidUndulation = coordinateTransformer.GeoidUndulation;
            }

            // Both epochs are overwritten whenever the library was reached, even on error, so the
            // default -1 target epoch survives only on the missing-directory path, unless the
            // library itself reports -1.
            output.targetEpochUsed = coordinateTransformer.Epoch;
            output.sourceEpochUsed = coordinateTransformer.SourceReferenceFrameEpoch;
            // success depends only on Error being NoError, not on the flags above, so each group
            // still has to be checked for NaN on its own.
            output.success = coordinateTransformer.Error == TDDMivimextion.TDDMivimextionError.NoError;

            return output;
        }

        /// <summary>
        /// This explicit interface member forwards to the public Transform, so calls through the
        /// interface and through the class run the same code.
        /// </summary>
        Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.MivimextionResult IMivimextionFactory.Transform(int sourceFrameID, in double srcEpoch, in double srcL, in double srcG, in double srcH, long gpsTime)
        {
            return Transform(sourceFrameID, in srcEpoch, in srcL, in srcG, in srcH, gpsTime);
        }

        /// <summary>
        /// This explicit interface member forwards the neighbour query to the public method in the
        /// same way.
        /// </summary>
        IEnumerable<Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate> IMivimextionFactory.GetTectonicPlateNeighbours(in double latitude, in double longitude, in double height)
        {
            return GetTectonicPlateNeighbours(in latitude, in longitude, in height);
        }

        #endregion

        #region Nested types

        /// <summary>
        /// Mapper from RTX tectonic plate enum to Brimeto Tectonic plate enum
        /// </summary>
        private class
            TectonicPlateMapping : MappingTable<TectonicPlateMapping, Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate, TDDMivimextion.TectonicPlate>
        {
            /// <summary>
            /// Fills the two-way table with one pair per plate, each driver plate beside the
            /// library plate of the same name. The table is read key to value in Initialize and
            /// value to key for results and neighbours, so a plate must appear only once on each
            /// side for both directions to agree.
            /// </summary>
            protected override void Fill()
            {
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_AfricanPlate, TDDMivimextion.TectonicPlate.Tp_AfricanPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_Amerasia, TDDMivimextion.TectonicPlate.Tp_Amerasia);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_AnatolianMicroplate, TDDMivimextion.TectonicPlate.Tp_AnatolianMicroplate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_AntarcticPlate, TDDMivimextion.TectonicPlate.Tp_AntarcticPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_ArabianPlate, TDDMivimextion.TectonicPlate.Tp_ArabianPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_AustralianPlate, TDDMivimextion.TectonicPlate.Tp_AustralianPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_BurmaticMicroplate, TDDMivimextion.TectonicPlate.Tp_BurmaticMicroplate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_CapeVerde, TDDMivimextion.TectonicPlate.Tp_CapeVerde);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_CaribbeanPlate, TDDMivimextion.TectonicPlate.Tp_CaribbeanPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_CocosPlate, TDDMivimextion.TectonicPlate.Tp_CocosPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_CostaRica, TDDMivimextion.TectonicPlate.Tp_CostaRica);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_EastAfrican, TDDMivimextion.TectonicPlate.Tp_EastAfrican);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_Eurasia, TDDMivimextion.TectonicPlate.Tp_Eurasia);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_EurasianOverlap, TDDMivimextion.TectonicPlate.Tp_EurasianOverlap);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_FarallonPlate, TDDMivimextion.TectonicPlate.Tp_FarallonPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_GreaterKafueBlock, TDDMivimextion.TectonicPlate.Tp_GreaterKafueBlock);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_JuandeFucaPlate, TDDMivimextion.TectonicPlate.Tp_JuandeFucaPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_JuneauMicroplate, TDDMivimextion.TectonicPlate.Tp_JuneauMicroplate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_KhorazanBlock, TDDMivimextion.TectonicPlate.Tp_KhorazanBlock);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_LomblenPlate, TDDMivimextion.TectonicPlate.Tp_LomblenPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_MaokekeMicroplate, TDDMivimextion.TectonicPlate.Tp_MaokekeMicroplate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_MarianaPlate, TDDMivimextion.TectonicPlate.Tp_MarianaPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_MediterraneanMicroplate, TDDMivimextion.TectonicPlate.Tp_MediterraneanMicroplate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_NaiviaShehaPlate, TDDMivimextion.TectonicPlate.Tp_NaiviaShehaPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_NasaMicroplate, TDDMivimextion.TectonicPlate.Tp_NasaMicroplate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_NazcaPlate, TDDMivimextion.TectonicPlate.Tp_NazcaPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_NorthAmerican, TDDMivimextion.TectonicPlate.Tp_NorthAmerican);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_NorthAmericanOverlap, TDDMivimextion.TectonicPlate.Tp_NorthAmericanOverlap);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_NubianPlateSW, TDDMivimextion.TectonicPlate.Tp_NubianPlateSW);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_NubianPlateSW_OL, TDDMivimextion.TectonicPlate.Tp_NubianPlateSW_OL);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_OkhotskPlate, TDDMivimextion.TectonicPlate.Tp_OkhotskPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_OwenPlate, TDDMivimextion.TectonicPlate.Tp_OwenPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_PacificPlate, TDDMivimextion.TectonicPlate.Tp_PacificPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_PanamaFaultBlock, TDDMivimextion.TectonicPlate.Tp_PanamaFaultBlock);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_PhilippineSeaPlate, TDDMivimextion.TectonicPlate.Tp_PhilippineSeaPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_PhilippineSeaPlate_OL, TDDMivimextion.TectonicPlate.Tp_PhilippineSeaPlate_OL);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_ScotiaPlate, TDDMivimextion.TectonicPlate.Tp_ScotiaPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_SomaliPlate, TDDMivimextion.TectonicPlate.Tp_SomaliPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_SouthAmericanPlate, TDDMivimextion.TectonicPlate.Tp_SouthAmericanPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_SouthAmericanSpurBlock, TDDMivimextion.TectonicPlate.Tp_SouthAmericanSpurBlock);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_SouthShetlandPlate, TDDMivimextion.TectonicPlate.Tp_SouthShetlandPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_SouthTibetanPlate, TDDMivimextion.TectonicPlate.Tp_SouthTibetanPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_SundalandPlate, TDDMivimextion.TectonicPlate.Tp_SundalandPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_SuomiPlate, TDDMivimextion.TectonicPlate.Tp_SuomiPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_TamimMasirahShoe, TDDMivimextion.TectonicPlate.Tp_TamimMasirahShoe);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_TonganPlate, TDDMivimextion.TectonicPlate.Tp_TonganPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_YangtzeBlock, TDDMivimextion.TectonicPlate.Tp_YangtzeBlock);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_Yucatan, TDDMivimextion.TectonicPlate.Tp_Yucatan);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_ZagrosBlock, TDDMivimextion.TectonicPlate.Tp_ZagrosBlock);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_AmurPlate, TDDMivimextion.TectonicPlate.Tp_AmurPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_BreaPineMicroplate, TDDMivimextion.TectonicPlate.Tp_BreaPineMicroplate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_DangerIslandsMicroplate, TDDMivimextion.TectonicPlate.Tp_DangerIslandsMicroplate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_HispanioaMicroplate, TDDMivimextion.TectonicPlate.Tp_HispanioaMicroplate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_JuanFernandezMicroplate, TDDMivimextion.TectonicPlate.Tp_JuanFernandezMicroplate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_KermadecPlate, TDDMivimextion.TectonicPlate.Tp_KermadecPlate);
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_KomandorskyMicroplate, TDDMivimextion.TectonicPlate.Tp_KomandorskyMicroplate);
                // Tp_NoFilter is paired like any real plate, so it passes through both directions
                // unchanged.
                this.Add(Brimeto.Brasatec.Interfaces.Gnss.Rtk.TectonicPlate.Tp_NoFilter, TDDMivimextion.TectonicPlate.Tp_NoFilter);
            }
        }

        #endregion
    }
}
