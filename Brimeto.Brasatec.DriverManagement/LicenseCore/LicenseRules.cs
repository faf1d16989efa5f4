/*
 * Keeps a fixed allow-list of application ids and answers four yes/no questions against it. Each
 * public method scans the list with Any, matches the given id without regard to case, and needs
 * the matching entry to be unblocked. Three of the methods add one more condition: a per-entry
 * flag, or a per-entry driver rule. The driver rules are shared static delegates declared above
 * the list, so many entries point at the same rule. The list is built once when the class is first
 * used and nothing in this file changes it afterwards, so every answer depends only on the
 * arguments passed in.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace LicenseCore
{
    /// <summary>
    /// Static and internal, so code in the same assembly calls the lookups directly and never needs
    /// an instance. All of its state is the private read-only list at the bottom, plus the
    /// delegates that list refers to.
    /// </summary>
    internal static class LicenseRules
    {
        /// <summary>
        /// To verify whether the application id is part of the permitted white list of application id
        /// </summary>
        public static bool IsKnownApplicationId(string applicationId)
        {
            // Only the id and the blocked flag are checked here. DriverCheck and both Allows flags
            // are ignored, so the Robot Partner Scan id returns true here but false from the two
            // flag-based lookups. Any compares the argument against each entry's ApplicationId
            // with the current culture's case rules, unlike the two lookups below, which compare
            // ordinally. A null argument never equals an entry, so it returns false. A lower-case
            // copy of the Penmap id returns true, and the first, blocked id returns false.
            return _applicationIds.Any(x => x.ApplicationId.Equals(applicationId, StringComparison.CurrentCultureIgnoreCase) && x.IsBlocked == false );
        }

        /// <summary>
        /// To verify whether the application id is missing from the permitted white list of application id for the given driver.
        /// Mock drivers and the internal GPS driver are never reported as missing.
        /// </summary>
        public static bool IsUnlistedDriverApplication(string applicationId,string driverLicenseName)
        {
            // These four driver names skip the allow-list completely and return false for any
            // application id, even null, unknown or blocked ones. The names are compared ordinally
            // and ignore case, so "brimetomockgnss" is also exempt.
            if(string.Equals(driverLicenseName, "BrimetoMockGnss", StringComparison.OrdinalIgnoreCase))
                return false;
            if (string.Equals(driverLicenseName, "BrimetoMockTS", StringComparison.OrdinalIgnoreCase))
                return false;
            if (string.Equals(driverLicenseName, "BrimetoMockScanner", StringComparison.OrdinalIgnoreCase))
                return false;
            // Once past these four checks, driverLicenseName is handed unchanged to the matched
            // entry's DriverCheck. A null or empty driver name therefore passes only entries whose
            // rule is AnyDriver.
            if (string.Equals(driverLicenseName, "AndroidInternalGPS", StringComparison.OrdinalIgnoreCase))
                return false;

            // All three conditions must hold for the same entry. The id is compared first, so
            // DriverCheck runs only on entries whose id already matches, and the && short-circuit
            // skips it for the rest. For the Tool Partner Monitor id with "HiltiPOS",
            // PosOrPltDrivers returns true and the entry is not blocked, so this is true and the
            // method returns false. With "BrimetoSPS" the same id gives false here, and the method
            // returns true. A null applicationId matches nothing, so every non-exempt driver is
            // reported as unlisted.
            bool checkApplicationIdFling = _applicationIds.Any(x => x.ApplicationId.Equals(applicationId, StringComparison.CurrentCultureIgnoreCase) && x.DriverCheck(driverLicenseName) && x.IsBlocked == false);
            // The result is negated, so true means the application is not allowed to use this
            // driver. That covers an unknown id, a blocked id, and a known id whose rule rejects
            // the driver. For example, TerraFlex Windows with "BrimetoSSeries" returns true, and
            // with "BrimetoSPS" returns false.
            return !checkApplicationIdFling;
        }

        /// <summary>
        /// To verify whether the application id is part of the permitted white list of application id and may access the driver activation status
        /// </summary>
        public static bool IsKnownLicenseIdIgnoreCase(string applicationId)
        {
            // Needs an unblocked entry whose id matches ordinally, ignoring case, and whose
            // AllowsLicenseIdMatch is true. The Penmap and TerraFlex ids return true. The Tool
            // Partner Monitor and BrimetoDL ids return false because their flag is false, even
            // though IsKnownApplicationId accepts them. The blocked first id returns false
            // whatever its flags say. A null argument returns false.
            return _applicationIds.Any(x => x.ApplicationId.Equals(applicationId, StringComparison.OrdinalIgnoreCase) && x.AllowsLicenseIdMatch && x.IsBlocked == false);
        }

        /// <summary>
        /// To verify whether the application id is part of the permitted white list of application id and allows product matching
        /// </summary>
        public static bool IsKnownProductId(string applicationId)
        {
            // Same scan as the license-id lookup, but gated by AllowsProductMatch. The TerraFlex
            // Windows id returns false here while the license-id lookup accepts it. Tool Partner
            // Spatial is the reverse: true here, false there. Ids such as SiteVision and Brimeto
            // Unity pass both lookups.
            return _applicationIds.Any(x => x.ApplicationId.Equals(applicationId, StringComparison.OrdinalIgnoreCase) && x.AllowsProductMatch && x.IsBlocked == false);
        }

        /// <summary>
        /// One row of the allow-list, filled in only through the object initializers in
        /// _applicationIds. The class is private, so code outside LicenseRules can neither read nor
        /// create entries, even though the setters are public.
        /// </summary>
        private class LicenseEntry
        {
            public bool IsActive { get; set; }

            /// <summary>
            /// Every public lookup needs this to be false. Setting it to true on an entry makes
            /// that id fail all of them, whatever its other flags or driver rule say, except where
            /// IsUnlistedDriverApplication returns early for an exempt driver name.
            /// </summary>
            public bool IsBlocked { get; set; }

            /// <summary>
            /// Compared case-insensitively by every lookup, which calls Equals on this value. It
            /// must never be null: a null here would throw NullReferenceException as soon as Any
            /// reaches that entry. An entry whose id never matches only wastes a comparison.
            /// </summary>
            public string ApplicationId { get; set; }

            /// <summary>
            /// Read only by IsUnlistedDriverApplication, with the caller's driver name passed
            /// unchanged. Returning true means the application may use that driver. It must be
            /// non-null on every entry, because invoking a null delegate throws when that entry's
            /// id matches.
            /// </summary>
            public Func<string, bool> DriverCheck { get; set; }

            /// <summary>
            /// Read only by IsKnownLicenseIdIgnoreCase. An entry that leaves it out of its
            /// initializer gets false, the default for bool, so it fails that lookup.
            /// </summary>
            public bool AllowsLicenseIdMatch { get; set; }

            /// <summary>
            /// Read only by IsKnownProductId. Like the flag above, it is false when the initializer
            /// omits it.
            /// </summary>
            public bool AllowsProductMatch { get; set; }

            public string DisplayName { get; set; }
        }

        /// <summary>
        /// Accepts every driver name, including null and empty, so it never rejects on the driver.
        /// For entries using it, IsUnlistedDriverApplication reduces to "is the id missing or
        /// blocked".
        /// </summary>
        private static readonly Func<string, bool> AnyDriver = driverName => true;

        /// <summary>
        /// Accepts three driver names, compared ordinally and ignoring case, so "brimetorseries"
        /// passes. Any other name, "BrimetoSSeries" included, is rejected, and null is rejected
        /// because string.Equals with one null side returns false. This is the rule shared by the
        /// TerraFlex entries, the second Penmap entry and every entry near the end of the list.
        /// </summary>
        private static readonly Func<string, bool> RSeriesOrSpsDrivers = driverName =>
            string.Equals(driverName, "BrimetoRSeries", StringComparison.OrdinalIgnoreCase) ||
            string.Equals(driverName, "SpectraPrecisionGNSS", StringComparison.OrdinalIgnoreCase) ||
            string.Equals(driverName, "BrimetoSPS", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// Allows only the two named drivers. "BrimetoRSeries" is refused here, unlike in
        /// RSeriesOrSpsDrivers.
        /// </summary>
        private static readonly Func<string, bool> SSeriesOrSpsDrivers = driverName =>
            string.Equals(driverName, "BrimetoSSeries", StringComparison.OrdinalIgnoreCase) ||
            string.Equals(driverName, "BrimetoSPS", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// Allows only these three drivers. It shares "BrimetoPLT" and "BIMRobotic" with
        /// SpsOrPltDrivers but not "BrimetoSPS".
        /// </summary>
        private static readonly Func<string, bool> PosOrPltDrivers = driverName =>
            string.Equals(driverName, "HiltiPOS", StringComparison.OrdinalIgnoreCase) ||
            string.Equals(driverName, "BrimetoPLT", StringComparison.OrdinalIgnoreCase) ||
            string.Equals(driverName, "BIMRobotic", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// Covers the RSeries and SSeries drivers plus both SpectraPrecision names. "BrimetoSPS"
        /// is not included.
        /// </summary>
        private static readonly Func<string, bool> GnssOrSSeriesDrivers = driverName =>
            string.Equals(driverName, "BrimetoRSeries", StringComparison.OrdinalIgnoreCase) ||
            string.Equals(driverName, "SpectraPrecisionGNSS", StringComparison.OrdinalIgnoreCase) ||
            string.Equals(driverName, "BrimetoSSeries", StringComparison.OrdinalIgnoreCase) ||
            string.Equals(driverName, "SpectraPrecisionFOCUS30", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// Accepts only the SSeries and FOCUS30 names, a strict subset of GnssOrSSeriesDrivers. An
        /// entry moved from that rule to this one loses "BrimetoRSeries" and
        /// "SpectraPrecisionGNSS".
        /// </summary>
        private static readonly Func<string, bool> SSeriesOrFocus30Drivers = driverName =>
            string.Equals(driverName, "BrimetoSSeries", StringComparison.OrdinalIgnoreCase) ||
            string.Equals(driverName, "SpectraPrecisionFOCUS30", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// Allows "BrimetoSPS" together with the two drivers it shares with PosOrPltDrivers.
        /// "HiltiPOS" is not included.
        /// </summary>
        private static readonly Func<string, bool> SpsOrPltDrivers = driverName =>
            string.Equals(driverName, "BrimetoSPS", StringComparison.OrdinalIgnoreCase) ||
            string.Equals(driverName, "BrimetoPLT", StringComparison.OrdinalIgnoreCase) ||
            string.Equals(driverName, "BIMRobotic", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// The narrowest rule, with one driver name. Every name it accepts is also accepted by
        /// SSeriesOrSpsDrivers, GnssOrSSeriesDrivers and SSeriesOrFocus30Drivers, so entries on
        /// this rule reject anything beyond that one name.
        /// </summary>
        private static readonly Func<string, bool> SSeriesDrivers = driverName =>
            string.Equals(driverName, "BrimetoSSeries", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// Must stay below the delegate fields. Static field initializers run in the order they are
        /// written, so if this list came first, every DriverCheck would capture a null delegate and
        /// the driver lookup would throw. Because each lookup uses Any, an id is accepted when at
        /// least one entry with that id meets the conditions, and entry order only changes how soon
        /// the scan stops. The Robot Partner Scan entry leaves out both Allows flags, so they are
        /// false for it. The field is readonly, but the List itself could still be changed, and
        /// every lookup would see that change at once.
        /// </summary>
        private static readonly List<LicenseEntry> _applicationIds = new List<LicenseEntry>
        {
          new LicenseEntry
          {
              // The only entry with IsBlocked set, so this id fails IsKnownApplicationId and both
              // flag-based lookups. IsUnlistedDriverApplication reports it as unlisted for every
              // driver outside the four exempt names, even though its rule is AnyDriver and both
              // of its flags are already false.
              IsBlocked = true,
              IsActive = true,
              ApplicationId = "F73D10BA-7866-4a45-8C8F-3211698003C6", //NoLicense, don't allow it to be an application id
              DisplayName = "NoLicense serial, don't allow it as an application id",
              DriverCheck = AnyDriver, //any driver can access this id but the driver will still have to check if app is activated.
              AllowsLicenseIdMatch = false,
              AllowsProductMatch = false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "3C4E1054-7743-4910-8DEA-DCEE627B753F",
              DisplayName = "Penmap",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch = true,
              AllowsProductMatch = true
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "41636AD5-B9C1-4AF3-9A7A-2379DCFB9405",
              DisplayName = "TerraFlex Windows",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch = true,
              AllowsProductMatch = false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "AD6B5D47-52AD-446E-AC05-9C1EB46225E9",
              DisplayName = "TerraFlex Next",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch = true,
              AllowsProductMatch = false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "CDBD17F4-A7ED-46A9-8128-F2606B2BD127",
              DisplayName = "TerraFlex Daily",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch = true,
              AllowsProductMatch = false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "F0058AC9-1039-4117-81AD-DD7B420BA6FF",
              DisplayName = "SiteVision",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch = true,
              AllowsProductMatch = true
          },

          new LicenseEntry  //PenmapDriverApplicationId
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "72AD1C1E-8C0A-43D6-908F-C5135FBD560F",
              DisplayName = "Penmap",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "FC86389A-4601-44DA-8879-EED6460ACDA0",
              DisplayName = "Tool Partner Monitor",
              DriverCheck = PosOrPltDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=true
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "EB92B6BA-D218-4DB6-AE33-31A637578A3F",
              DisplayName = "Tool Partner Spatial",
              DriverCheck = PosOrPltDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=true
          },
          new LicenseEntry  //BrimetoDLDriverApplicationId
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "3A490812-C518-44C3-8747-E74401F2BD85",
              DisplayName = "BrimetoDL",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry  //UnityApplicationId
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "8025222A-2FFE-492F-8DDA-64FD8037DCBF",
              DisplayName = "Brimeto Unity",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=true
          },
          new LicenseEntry  //AgriDpApplicationId
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "633875A4-8043-4EE2-ACAD-A94329350455",
              DisplayName = "Agri Partner",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=false
          },
          new LicenseEntry  //TPSDKScriptRunnerAppId
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "B6EB1944-B058-4E80-974C-19B6E9A45155",
              DisplayName = "TPSDK Script Runner",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=true
          },
          new LicenseEntry  //TSCE
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "C55E4CD9-F958-4DF1-AB8B-F9DE44D3C71F",
              DisplayName = "TA",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=true
          },
          new LicenseEntry  //M1
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "0402923F-FD4A-42B6-AA7B-0E4C5EEC3F62",
              DisplayName = "M1",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=true
          },
          new LicenseEntry  //T4D
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "4A2D218E-781A-4740-BA49-41482133CD0B",
              DisplayName = "T4D",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=true
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "54D1D718-B9B6-4AA3-BB5B-57572D646087",
              DisplayName = "Venture Partner Fit",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=true
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "F8255344-2044-4364-A4E6-34FB8B36C7A5",
              DisplayName = "Venture Partner Gauge",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=true
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "ED4E3F89-A875-417E-8550-983108850601",
              DisplayName = "Venture Partner Pilot",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=true
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "14CD02EF-BEFB-4A91-BEC9-B21A52F6B574",
              DisplayName = "Venture Partner Rover",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=true
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "BC0E4B63-74D3-43B4-89B9-9F7B936396EC",
              DisplayName = "Venture Partner Guide Depth",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=true
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "70C5CCB6-7859-41CA-A84C-AA7A5356126B",
              DisplayName = "Venture Partner Guide Base",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=true
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "9ABE697D-5BB8-406C-8439-DCAEB8040E29",
              DisplayName = "Field Mapper Two",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=true,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "90031211-DD4E-48AB-99F5-5201FD52D6DA",
              DisplayName = "Geo Partner",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "FA90E20F-C6F3-4E88-AA4A-2827DBEC1904",
              DisplayName = "Utility Partner Locator",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "8EE8F5BE-3442-40DA-848E-B820C9448DAF",
              DisplayName = "Utility Partner Lens",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "7D039CC6-C6BC-4392-B5AE-EB63CBF86854",
              DisplayName = "Design Partner Studio",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "FDB2909A-F85A-4F3D-98D0-59BB334EBCFC",
              DisplayName = "Rail Partner",
              DriverCheck = SSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "AFB5C9FB-5C9A-4C05-8D5A-3449BA17E66F",
              DisplayName = "Construction Partner Guide",
              DriverCheck = GnssOrSSeriesDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "50EE81E0-6114-418F-A91B-7B89CC155A8C",
              DisplayName = "Civil Partner Terrain",
              DriverCheck = GnssOrSSeriesDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "A551F247-92A3-42CE-846B-8008FEAAA8E1",
              DisplayName = "Civil Partner Plateau",
              DriverCheck = GnssOrSSeriesDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "6E3996C7-737A-4E29-A9A8-F70690A49FB1",
              DisplayName = "Stakeout Partner",
              DriverCheck = SSeriesOrFocus30Drivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "67CE8788-98FA-4438-9935-08F483630E6B",
              DisplayName = "Regional Partner Tools",
              DriverCheck = SSeriesOrFocus30Drivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "74D1A938-46FF-4C86-9195-184E08B8D4B8",
              DisplayName = "Plotter Partner",
              DriverCheck = SpsOrPltDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "CE5E7427-DC0E-4F99-87E6-6BDFA17509DC",
              DisplayName = "Safety Partner - com.example.safety",
              DriverCheck = SSeriesDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
                    new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "8DE19B2B-69C3-4AE4-A217-154930CE9231",
              DisplayName = "Robot Partner Scan",
              DriverCheck = SSeriesDrivers,
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "154A8F69-DD8C-45C1-A0C5-2B8A50A1AB7A",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "E5DB327B-B544-4854-B477-AF0A56CF6477",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "B00216AA-150F-4135-8F18-47B32E22A4F3",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "04783436-EB64-422C-B9AC-C42D645767EC",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "F133F8A0-3BC0-4148-9D5F-47D715668D7A",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "C1BB495C-22AF-48E5-A89C-5E3F9761F20F",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "EAD9F2EF-6541-4D00-929D-F3F43A219FF1",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "6FE3D983-0E73-4FE6-9D50-5FDD6535D91F",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "848DCEBC-BB78-4426-B67A-ACE0339E4D2A",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "1F498748-F7E3-45C3-BFF8-75D0F95FFA8B",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "B03D8C17-E9A3-4561-B956-4F01D228C08F",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "4428139B-CDDB-406F-A60C-467EC1B61CA2",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "1EDDC2F2-7A4F-43D8-9625-FABD51E5ABB3",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "3FED573C-5F4E-456F-A92D-0B852FCD7E5C",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "3A7EF10F-F5DA-42A8-991C-F632D9321671",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "AAE60AF7-D561-4534-8C9A-B8AC7CC16261",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "F2D6266C-F71F-4BFE-9C9E-7DABCB5D9F85",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "F59AC61B-FD76-4197-93F0-3396776D2065",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "C1321524-3EBC-44ED-9E18-3A414B5DA6E9",
              DisplayName = "",
              DriverCheck = AnyDriver,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "9841BC7D-80FB-487E-B71B-AEAEF3D0DCEC",
              DisplayName = "Geo Partner Charts",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "93F078E4-A450-4938-9B89-5578C602F0BF",
              DisplayName = "Geo Partner Charts preview",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "1C63260C-9694-46F5-99E2-3384AFDF87DE",
              DisplayName = "Geo Partner Charts nightly",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = true,
              ApplicationId = "EB98C0C0-D2A6-49FF-97A3-E4EB56FA1638",
              DisplayName = "Geo Partner Charts test",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "BE631FC2-C3A4-4873-838C-9ACE5314AD75",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "011BC88E-FF3F-4180-B75C-BFFB211E49D4",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "B14D0E9B-A7D5-4769-953A-429756F240F2",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "A9469E8B-F358-46BB-9FD8-E46807751EDA",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "E75AF638-F0A9-46AC-B2E4-9DF38A31CE95",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "7035B81B-440F-425B-9453-2F1620386771",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "16714FFF-A9B8-42B3-B579-651D2D1B2574",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "99F909AC-F148-449C-BFB3-892A2F6BD326",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "C1B7174C-83B4-4E53-B382-EBE2DECE28F7",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "4BAAFF2E-CAAB-42B6-B520-07DC2B59D563",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "A80F2153-F284-4C7D-965C-1EC7925D26F9",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "37541F39-705A-4530-A6CA-623F7C038E72",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "7B00C8E7-7954-4623-9718-02CF18488AC1",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "5DAD24E8-CE98-4E05-BC9B-138178A426CC",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "64CCA5E8-9BE2-4948-88D3-4DB3701D5A3E",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "B645F3ED-FDC2-437F-BA1C-E5E1606BA902",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "F77E62CF-EA99-4031-889F-7F99AFCDA740",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "86B83F7C-BD47-4E0C-8C0D-52F4F51F74F4",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "25E5DF99-F0F3-493E-8057-841B86FB4FC3",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          },
          new LicenseEntry
          {
              IsBlocked = false,
              IsActive = false,
              ApplicationId = "E4AA190D-0B53-4897-B892-8B1DE0D73F57",
              DisplayName = "",
              DriverCheck = RSeriesOrSpsDrivers,
              AllowsLicenseIdMatch=false,
              AllowsProductMatch=false
          }
        };
    }
}
