/*
 * Decides, for a caller's application ID and driver name, whether a driver license has to be
 * checked and whether two advanced feature groups may be used. It does this from a fixed in-memory
 * table. Each table entry pairs an ID string with a banned flag, two feature flags and a shared
 * predicate that names the drivers free for that app. The four public lookups scan the table
 * linearly with LINQ Any and need no setup or call order. The table is built once by static
 * initialisation and is only read afterwards.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.DriverManagement
{
    /// <summary>
    /// Static and internal, so there is one shared table per process, and every caller in the
    /// assembly sees the same answers. No method keeps state between calls, and the list is never
    /// changed after type initialisation. All four lookups therefore return the same result for the
    /// same arguments.
    /// </summary>
    internal static class LicenseDirector
    {
        /// <summary>
        /// One row of the license table. Every property has a public setter, but rows are only
        /// built through the object initialisers in Entries. Properties left out of an initialiser
        /// take their default values: false for the flags and null for the references.
        /// </summary>
        private class AppLicenseInfo
        {
            /// <summary>
            /// Set on every row. In the table, the rows with false are exactly those whose
            /// Description is empty. None of the four lookups at the end of the class reads this
            /// flag, so changing it alone leaves their results unchanged.
            /// </summary>
            public bool IsClaimed { get; set; }
            /// <summary>
            /// Each lookup tests this last in its condition. A banned row makes its ID act like an
            /// unknown ID in all four methods, whatever its predicate and feature flags say. For
            /// example, a banned row that uses AllowAllDrivers still makes NeedsLicenseCheck return
            /// true.
            /// </summary>
            public bool IsBanned { get; set; }
            /// <summary>
            /// Compared as text without regard to case, so an ID passed in lower case still
            /// matches. The comparison is not a GUID parse: a value with braces or without hyphens
            /// will not match. Equals is called on this property, so a row with a null ID would
            /// throw NullReferenceException as soon as a scan reached it.
            /// </summary>
            public string ApplicationId { get; set; }
            /// <summary>
            /// Shared predicate deciding whether a driver name is free for this app. Only
            /// NeedsLicenseCheck calls it, and only after the row's ID has matched. Every row must
            /// set it: invoking a null delegate would throw once that ID was queried with a driver
            /// name other than the four exempt ones.
            /// </summary>
            public Func<string, bool> IsDriverFree { get; set; }
            /// <summary>
            /// Read only by IsGNSSAdvancedAllowed. It is independent of IsDriverFree, so a row can
            /// permit advanced GNSS features without listing any GNSS driver as free, and the
            /// reverse. When it is left out of the initialiser, as in the last Geospatial row, it
            /// defaults to false.
            /// </summary>
            public bool AllowGNSSAdvanced { get; set; }
            /// <summary>
            /// Read only by IsTotalStationAdvancedAllowed. Like the GNSS flag, it is not tied to
            /// the row's driver predicate. When it is left out of the initialiser, it defaults to
            /// false.
            /// </summary>
            public bool AllowTSAdvanced { get; set; }
            /// <summary>
            /// A label only. No lookup reads it, several rows share the same text, and unclaimed
            /// rows use string.Empty, so it cannot serve as a key.
            /// </summary>
            public string Description { get; set; }
        }
        #pragma warning disable SA1310 // FieldNamesMustNotContainUnderscore
        /// <summary>
        /// Returns true for any argument, including null and the empty string, because it never
        /// looks at the name. Rows using it therefore make NeedsLicenseCheck false for every driver
        /// once their ID matches and they are not banned. The same delegate instance is shared by
        /// many rows.
        /// </summary>
        private static readonly Func<string, bool> AllowAllDrivers = (string driverName) => true;

        /// <summary>
        /// GNSS receiver drivers. "BrimetoSPS" also appears in AllowTSDrivers and AllowFtgDrivers,
        /// so apps in any of those groups get it free.
        /// </summary>
        private static readonly Func<string, bool> AllowGNSSDrivers = (string driverName) =>
            string.Equals(driverName, "BrimetoRSeries", StringComparison.OrdinalIgnoreCase)
            || string.Equals(driverName, "GarviRoGNSS", StringComparison.OrdinalIgnoreCase)
            || string.Equals(driverName, "BrimetoSPS", StringComparison.OrdinalIgnoreCase);

       /// <summary>
       /// Frees two names. Both comparisons are ordinal and case-insensitive, so letter case never
       /// matters, but a trailing space or any other extra character makes the match fail. In the
       /// table, only the first row of the Geospatial region uses this set.
       /// </summary>
       private static readonly Func<string, bool> AllowTSDrivers = (string driverName) =>
           string.Equals(driverName, "BrimetoSSeries", StringComparison.OrdinalIgnoreCase)
           || string.Equals(driverName, "BrimetoSPS", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// Used by both Elteza entries. Adding a name here frees it for both at once.
        /// </summary>
        private static readonly Func<string, bool> AllowEltezaDrivers = (string driverName) =>
            string.Equals(driverName, "EltezaPOS", StringComparison.OrdinalIgnoreCase)
            || string.Equals(driverName, "BrimetoPLT", StringComparison.OrdinalIgnoreCase)
            || string.Equals(driverName, "BIMRobotic", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// Mixes GNSS and total-station drivers. It shares "BrimetoSSeries" and "GarviRoFOCUS30"
        /// with AllowTSSpectraDrivers.
        /// </summary>
        private static readonly Func<string, bool> AllowGeospatialDrivers = (string driverName) =>
            string.Equals(driverName, "BrimetoRSeries", StringComparison.OrdinalIgnoreCase)
            || string.Equals(driverName, "GarviRoGNSS", StringComparison.OrdinalIgnoreCase)
            || string.Equals(driverName, "BrimetoSSeries", StringComparison.OrdinalIgnoreCase)
            || string.Equals(driverName, "GarviRoFOCUS30", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// Both of its names are also in AllowGeospatialDrivers, so this set is a strict subset of
        /// that one. Moving a row from the geospatial set to this one removes only the GNSS names
        /// from that row's free drivers. Two rows in the Geospatial region use it.
        /// </summary>
        private static readonly Func<string, bool> AllowTSSpectraDrivers = (string driverName) =>
            string.Equals(driverName, "BrimetoSSeries", StringComparison.OrdinalIgnoreCase)
            || string.Equals(driverName, "GarviRoFOCUS30", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// Shares "BrimetoPLT" and "BIMRobotic" with AllowEltezaDrivers, and "BrimetoSPS" with
        /// the GNSS and TS sets.
        /// </summary>
        private static readonly Func<string, bool> AllowFtgDrivers = (string driverName) =>
            string.Equals(driverName, "BrimetoSPS", StringComparison.OrdinalIgnoreCase)
            || string.Equals(driverName, "BrimetoPLT", StringComparison.OrdinalIgnoreCase)
            || string.Equals(driverName, "BIMRobotic", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// Frees exactly one name, which also appears in AllowTSDrivers, AllowGeospatialDrivers and
        /// AllowTSSpectraDrivers. Any row using one of those wider sets gets this driver as well.
        /// The last two rows of the Geospatial region use it.
        /// </summary>
        private static readonly Func<string, bool> AllowTSSSeriesDriver = (string driverName) =>
            string.Equals(driverName, "BrimetoSSeries", StringComparison.OrdinalIgnoreCase);
        #pragma warning restore SA1310 // FieldNamesMustNotContainUnderscore

        /// <summary>
        /// Static readonly fields are initialised in textual order. Every predicate field above
        /// must therefore stay declared before this list. If the list were moved above them, its
        /// rows would capture null delegates, and NeedsLicenseCheck would throw when it invoked
        /// one. The list is scanned front to back on every lookup with no index. For an ID that is
        /// not listed, every lookup walks all rows before giving its answer.
        /// </summary>
        private static readonly List<AppLicenseInfo> Entries = new List<AppLicenseInfo>()
        {
            # region No License Apps
            // "Brimeto DL & component tests" - banned app
            new AppLicenseInfo
            {
                // This row is banned. Even though its predicate frees every driver and it is
                // claimed, IsBanned makes its ID count as unknown. IsNoLicenseRequired and both
                // advanced checks return false for it, and NeedsLicenseCheck returns true unless
                // the driver is one of the four exempt names.
                IsClaimed = true,
                IsBanned = true,
                ApplicationId = "F73D10BA-7866-4a45-8C8F-3211698003C6",
                Description = "NoLicense serial, don't allow it as an application id",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            // BF Penmap - allowed app
            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "3C4E1054-7743-4910-8DEA-DCEE627B753F",
                Description = "Penmap",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "41636AD5-B9C1-4AF3-9A7A-2379DCFB9405",
                Description = "TerraFlex Windows",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "AD6B5D47-52AD-446E-AC05-9C1EB46225E9",
                Description = "TerraFlex Next",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "CDBD17F4-A7ED-46A9-8128-F2606B2BD127",
                Description = "TerraFlex Daily",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "F0058AC9-1039-4117-81AD-DD7B420BA6FF",
                Description = "SiteVision",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            // EP Penmap - allowed app
            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "72AD1C1E-8C0A-43D6-908F-C5135FBD560F",
                Description = "Penmap",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "FC86389A-4601-44DA-8879-EED6460ACDA0",
                Description = "Elteza wco",
                IsDriverFree = AllowEltezaDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "EB92B6BA-D218-4DB6-AE33-31A637578A3F",
                Description = "Elteza Geodata",
                IsDriverFree = AllowEltezaDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = true
            },

            // Brimeto DL & component tests
            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "3A490812-C518-44C3-8747-E74401F2BD85",
                Description = "BrimetoDL",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            // Unity mobile
            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "8025222A-2FFE-492F-8DDA-64FD8037DCBF",
                Description = "Brimeto Unity",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "633875A4-8043-4EE2-ACAD-A94329350455",
                Description = "CTCT",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "B6EB1944-B058-4E80-974C-19B6E9A45155",
                Description = "TPSDK Script Runner",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "C55E4CD9-F958-4DF1-AB8B-F9DE44D3C71F",
                Description = "TA",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "0402923F-FD4A-42B6-AA7B-0E4C5EEC3F62",
                Description = "M1",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "4A2D218E-781A-4740-BA49-41482133CD0B",
                Description = "T4D",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "54D1D718-B9B6-4AA3-BB5B-57572D646087",
                Description = "GARTEBEX efitOne",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "F8255344-2044-4364-A4E6-34FB8B36C7A5",
                Description = "GARTEBEX SiteMeasure",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "ED4E3F89-A875-417E-8550-983108850601",
                Description = "GARTEBEX SKY Controller",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "14CD02EF-BEFB-4A91-BEC9-B21A52F6B574",
                Description = "GARTEBEX LanriDor Pro",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "BC0E4B63-74D3-43B4-89B9-9F7B936396EC",
                Description = "GARTEBEX GUIDER 3D",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "70C5CCB6-7859-41CA-A84C-AA7A5356126B",
                Description = "GARTEBEX GUIDER ZERO",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = true
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "9ABE697D-5BB8-406C-8439-DCAEB8040E29",
                Description = "DORTATIA Survey II",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = true,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "90031211-DD4E-48AB-99F5-5201FD52D6DA",
                Description = "ESRI",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "FA90E20F-C6F3-4E88-AA4A-2827DBEC1904",
                Description = "zalneTec Surveyor",
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "8EE8F5BE-3442-40DA-848E-B820C9448DAF",
                Description = "PriroRen",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "7D039CC6-C6BC-4392-B5AE-EB63CBF86854",
                Description = "TordaTro SymeRix",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },
            #endregion

            #region Geospatial apps
            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "FDB2909A-F85A-4F3D-98D0-59BB334EBCFC",
                Description = "ZalveRel",
                IsDriverFree = AllowTSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "AFB5C9FB-5C9A-4C05-8D5A-3449BA17E66F",
                Description = "Brilabex System ALVARO NAVI",
                IsDriverFree = AllowGeospatialDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "50EE81E0-6114-418F-A91B-7B89CC155A8C",
                Description = "Brivano Computer TREND-FIELD",
                IsDriverFree = AllowGeospatialDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "A551F247-92A3-42CE-846B-8008FEAAA8E1",
                Description = "Brivano Computer FIELD-TERRACE",
                IsDriverFree = AllowGeospatialDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "6E3996C7-737A-4E29-A9A8-F70690A49FB1",
                Description = "Renrefen Layout",
                IsDriverFree = AllowTSSpectraDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "67CE8788-98FA-4438-9935-08F483630E6B",
                Description = "China Chengdu NORRALIO",
                IsDriverFree = AllowTSSpectraDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "74D1A938-46FF-4C86-9195-184E08B8D4B8",
                Description = "IXVEVO",
                IsDriverFree = AllowFtgDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "CE5E7427-DC0E-4F99-87E6-6BDFA17509DC",
                Description = "Wuhan - com.evdanor.quaberio",
                IsDriverFree = AllowTSSSeriesDriver,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "8DE19B2B-69C3-4AE4-A217-154930CE9231",
                Description = "Mivimex Robotics",
                IsDriverFree = AllowTSSSeriesDriver
            },
            #endregion

            #region Non-Claimed Geospatial apps
            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "154A8F69-DD8C-45C1-A0C5-2B8A50A1AB7A",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "E5DB327B-B544-4854-B477-AF0A56CF6477",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "B00216AA-150F-4135-8F18-47B32E22A4F3",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "04783436-EB64-422C-B9AC-C42D645767EC",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "F133F8A0-3BC0-4148-9D5F-47D715668D7A",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "C1BB495C-22AF-48E5-A89C-5E3F9761F20F",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "EAD9F2EF-6541-4D00-929D-F3F43A219FF1",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "6FE3D983-0E73-4FE6-9D50-5FDD6535D91F",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "848DCEBC-BB78-4426-B67A-ACE0339E4D2A",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "1F498748-F7E3-45C3-BFF8-75D0F95FFA8B",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "B03D8C17-E9A3-4561-B956-4F01D228C08F",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "4428139B-CDDB-406F-A60C-467EC1B61CA2",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "1EDDC2F2-7A4F-43D8-9625-FABD51E5ABB3",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "3FED573C-5F4E-456F-A92D-0B852FCD7E5C",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "3A7EF10F-F5DA-42A8-991C-F632D9321671",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "AAE60AF7-D561-4534-8C9A-B8AC7CC16261",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "F2D6266C-F71F-4BFE-9C9E-7DABCB5D9F85",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "F59AC61B-FD76-4197-93F0-3396776D2065",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "C1321524-3EBC-44ED-9E18-3A414B5DA6E9",
                Description = string.Empty,
                IsDriverFree = AllowAllDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "9841BC7D-80FB-487E-B71B-AEAEF3D0DCEC",
                Description = "Esri FieldMaps",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "93F078E4-A450-4938-9B89-5578C602F0BF",
                Description = "Esri FieldMaps beta",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "1C63260C-9694-46F5-99E2-3384AFDF87DE",
                Description = "Esri FieldMaps daily",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = true,
                IsBanned = false,
                ApplicationId = "EB98C0C0-D2A6-49FF-97A3-E4EB56FA1638",
                Description = "Esri FieldMaps qa",
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "BE631FC2-C3A4-4873-838C-9ACE5314AD75",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "011BC88E-FF3F-4180-B75C-BFFB211E49D4",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "B14D0E9B-A7D5-4769-953A-429756F240F2",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "A9469E8B-F358-46BB-9FD8-E46807751EDA",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "E75AF638-F0A9-46AC-B2E4-9DF38A31CE95",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "7035B81B-440F-425B-9453-2F1620386771",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "16714FFF-A9B8-42B3-B579-651D2D1B2574",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "99F909AC-F148-449C-BFB3-892A2F6BD326",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "C1B7174C-83B4-4E53-B382-EBE2DECE28F7",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "4BAAFF2E-CAAB-42B6-B520-07DC2B59D563",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "A80F2153-F284-4C7D-965C-1EC7925D26F9",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "37541F39-705A-4530-A6CA-623F7C038E72",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "7B00C8E7-7954-4623-9718-02CF18488AC1",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "5DAD24E8-CE98-4E05-BC9B-138178A426CC",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "64CCA5E8-9BE2-4948-88D3-4DB3701D5A3E",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "B645F3ED-FDC2-437F-BA1C-E5E1606BA902",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "F77E62CF-EA99-4031-889F-7F99AFCDA740",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "86B83F7C-BD47-4E0C-8C0D-52F4F51F74F4",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "25E5DF99-F0F3-493E-8057-841B86FB4FC3",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },

            new AppLicenseInfo
            {
                IsClaimed = false,
                IsBanned = false,
                ApplicationId = "E4AA190D-0B53-4897-B892-8B1DE0D73F57",
                Description = string.Empty,
                IsDriverFree = AllowGNSSDrivers,
                AllowGNSSAdvanced = false,
                AllowTSAdvanced = false
            },
            #endregion
        };

        /// <summary>
        /// True when the ID belongs to any unbanned row, claimed or not. It does not consult the
        /// row's driver predicate. For a row using AllowGNSSDrivers, this method returns true,
        /// while NeedsLicenseCheck for the same ID with a driver outside that set still returns
        /// true. The two answers cover different questions.
        /// </summary>
        public static bool IsNoLicenseRequired(string applicationId)
        {
            // Uses the current culture's case-insensitive rules, while the two advanced checks
            // below compare ordinally. A null applicationId never matches, because Equals is
            // called on the row's ID with null as the argument, so the result is false. With Any,
            // one matching unbanned row is enough. If an ID ever appeared twice, an unbanned copy
            // would outweigh a banned one.
            return Entries.Any(x => x.ApplicationId.Equals(applicationId, StringComparison.CurrentCultureIgnoreCase) && !x.IsBanned);
        }

        /// <summary>
        /// Returns false, meaning no check is needed, in two ways. The first is the four exempt
        /// driver names, tested before the ID is looked at. The second is a matching unbanned row
        /// whose predicate frees the driver. Because the exempt names return first, a banned,
        /// unknown or null applicationId with one of them still yields false. Each other
        /// combination yields true.
        /// </summary>
        public static bool NeedsLicenseCheck(string applicationId, string driverLicenseName)
        {
            // Driver names are compared ordinal and case-insensitive, so "brimetomockgnss" is
            // exempt too. A null driver name matches none of these four checks and falls through
            // to the list.
            if (string.Equals(driverLicenseName, "BrimetoMockGnss", StringComparison.OrdinalIgnoreCase))
            {
                // Don't check license for mock gnss driver.
                return false;
            }

            // Same early exit as the one above it: no application row is consulted. The result
            // holds even for the banned ID at the top of the table.
            if (string.Equals(driverLicenseName, "BrimetoMockTS", StringComparison.OrdinalIgnoreCase))
            {
                // Don't check license for mock total station driver.
                return false;
            }

            // Another exemption that returns before the table scan. Its order among the four tests
            // does not matter, because each compares against a different fixed name and returns
            // the same value.
            if (string.Equals(driverLicenseName, "BrimetoMockScanner", StringComparison.OrdinalIgnoreCase))
            {
                // Don't check license for mock scanner driver.
                return false;
            }

            // The last exemption. Only the four names tested here bypass the table. Any other
            // driver, including null or the empty string, reaches the scan below. There it is free
            // only for matching unbanned rows whose predicate accepts it, which AllowAllDrivers
            // does for any value.
            if (string.Equals(driverLicenseName, "AndroidInternalGPS", StringComparison.OrdinalIgnoreCase))
            {
                // Don't check license for Android Internal driver.
                return false;
            }

            // The && short-circuits, so IsDriverFree runs only for entries whose ID matches and
            // never for other apps. The result is negated: true means a license check is needed.
            // That covers unknown IDs, banned IDs, and drivers not in the app's free set. For
            // example, a "TerraFlex Windows" ID with driver "BrimetoSSeries" returns true,
            // because AllowGNSSDrivers does not list that driver. A null driver name still counts
            // as free for entries using AllowAllDrivers, since that predicate ignores its
            // argument.
            return !Entries.Any(x => x.ApplicationId.Equals(applicationId, StringComparison.CurrentCultureIgnoreCase) && x.IsDriverFree(driverLicenseName) && !x.IsBanned);
        }

        /// <summary>
        /// True only when an unbanned row with this ID has AllowGNSSAdvanced set. Unknown, null and
        /// banned IDs return false. For example, the second row of the table, with both advanced
        /// flags true, gives true here. The row with the ID at the top of the table gives false,
        /// because it is banned despite being claimed.
        /// </summary>
        public static bool IsGNSSAdvancedAllowed(string applicationId)
        {
            // Ordinal case-insensitive comparison: letters are matched by code point after case
            // folding, independent of the current culture. The condition checks the ID, then the
            // flag, then the ban, and short-circuits. A row with a different ID therefore never
            // has its flags read.
            return Entries.Any(x => x.ApplicationId.Equals(applicationId, StringComparison.OrdinalIgnoreCase) && x.AllowGNSSAdvanced && !x.IsBanned);
        }

        /// <summary>
        /// Mirrors IsGNSSAdvancedAllowed but reads AllowTSAdvanced. The two flags are set
        /// separately per row. The two rows using AllowEltezaDrivers, for example, return true here
        /// but false from the GNSS check.
        /// </summary>
        public static bool IsTotalStationAdvancedAllowed(string applicationId)
        {
            // Same scan and comparison as the GNSS check. A row whose initialiser leaves out
            // AllowTSAdvanced, like the last Geospatial row, holds false and so returns false
            // here.
            return Entries.Any(x => x.ApplicationId.Equals(applicationId, StringComparison.OrdinalIgnoreCase) && x.AllowTSAdvanced && !x.IsBanned);
        }
    }
}
