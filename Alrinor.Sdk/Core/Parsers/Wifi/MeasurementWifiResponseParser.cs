/*
 * Builds a measurement response from the key/value fields of a WiFi reply. Numeric fields become
 * angle and length values with fixed units, a status enum and plain numbers, each passed through
 * FilterNull. The reply text is also scanned for an event marker, and the first image field found
 * supplies the image with its "#" characters stripped.
 */
using System.Collections.Generic;
using System.Linq;
using Alrinor.Sdk.Common.Public.Enums;
using Alrinor.Sdk.Core.Extensions;
using Alrinor.Sdk.Common.Internal.ParsersConstants;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;

namespace Alrinor.Sdk.Core.Parsers.Wifi
{
    /// <summary>
    /// Parser for <see cref="MeasurementsWifiResponse"/>
    /// </summary>
    /// <seealso cref="WifiResponseParserBase&lt;Response.MeasurementsWifiResponse&gt;" />
    internal class MeasurementWifiResponseParser : WifiResponseParserBase<MeasurementsWifiResponse>
    {
        /// <summary>
        /// Keys that may carry image data; the order here does not set priority, because the lookup
        /// walks KeyValueData and takes its first entry whose key is in this list.
        /// </summary>
        private static readonly List<string> ImageFields = new List<string>()
        {
            "202",
            "200",
            "203",
            "201",
            "204",
            "205"
        };

        /// <summary>
        /// Initializes a new instance of the <see cref="MeasurementWifiResponseParser"/> class.
        /// </summary>
        public MeasurementWifiResponseParser()
        {
            Fields = PrepareFieldList(new Measurement());
        }

        /// <summary>
        /// Prepare measurement from the passed data.
        /// </summary>
        /// <param name="rawData">The raw data.</param>
        /// <returns>Measurement instance</returns>
        protected override MeasurementsWifiResponse Result(string rawData)
        {
            const string notificationSuffix = "EvMp";
            // The marker is set whenever "EvMp" appears anywhere in the raw text, otherwise it is
            // empty.
            var eventMarker = rawData.Contains(notificationSuffix) ? notificationSuffix : string.Empty;
            var image = GetImage();
            var result = new MeasurementsWifiResponse(
                rawData,
                new MeasuredAngleValue(GetNumberValue<float>("21"), AngleUnitEnum.DegPm180).FilterNull(),
                new MeasuredAngleValue(GetNumberValue<float>("22"), AngleUnitEnum.DegPm180).FilterNull(),
                new MeasuredAngleValue(GetNumberValue<float>("23"), AngleUnitEnum.DegPm180).FilterNull(),
                new MeasuredAngleValue(GetNumberValue<float>("24"), AngleUnitEnum.DegPm180).FilterNull(),
                new MeasuredLengthValue(GetNumberValue<float>("31"), LengthUnitEnum.MeterMm).FilterNull(),
                GetEnumValue<MeasurementStatusEnum>("75"),
                GetNumberValue<float>("70").FilterNull(),
                GetNumberValue<float>("71").FilterNull(),
                GetNumberValue<float>("72").FilterNull(), eventMarker.FilterNull(), image, GetNumberValue<short>("210").FilterNull(),
                GetNumberValue<short>("211").FilterNull());
            return result;
        }

        private string GetImage()
        {
            // The null-conditional yields null when KeyValueData itself is null.
            var image = KeyValueData?.FirstOrDefault(d => ImageFields.Contains(d.Key)).Value;
            // Aggregate over a single-element array amounts to one Replace, e.g. "#AB#CD" becomes
            // "ABCD".
            return image == null ? null : new[] { "#" }.Aggregate(image, (current, c) => current.Replace(c, string.Empty));
        }
    }
}
