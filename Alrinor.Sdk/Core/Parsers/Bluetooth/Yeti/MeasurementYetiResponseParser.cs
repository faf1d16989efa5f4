/*
 * Decodes a Yeti IMU measurement field from a Bluetooth message into a typed response. The field
 * is read as three floats followed by four shorts. The distance unit code decides whether the
 * result is a volume, an area or a length. For a length, the parser keeps whichever of inclination
 * and azimuth are present and returns the fullest response type they allow.
 */
using System;
using System.Linq;
using Alrinor.Sdk.Core.Extensions;
using Alrinor.Sdk.Common.Public.Communication.Response;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Core.Parsers.Bluetooth.Yeti
{
    /// <summary>
    /// Gets fields from raw message sequence and parses such data
    /// <see cref="BluetoothResponseParserBase{TResponse}" />
    /// </summary>
    internal class MeasurementYetiResponseParser : BluetoothResponseParserBase<IMeasureBluetoothResponse>
    {
        public MeasurementYetiResponseParser()
        {
            Fields = new System.Collections.Generic.List<string> { "IMU_BASIC_MEASUREMENTS" };
        }

        protected override IMeasureBluetoothResponse Result(string rawData)
        {
            // Byte layout: offsets 0, 4 and 8 hold distance, inclination and point-to-point
            // azimuth as 4-byte floats. Offsets 12, 14 and 16 hold their 2-byte unit codes, and
            // offset 18 holds the IMU status, 20 bytes in all.
            var basicMeasurementsBytes = GetBytes("IMU_BASIC_MEASUREMENTS");

            var distance = GetFloatValue(basicMeasurementsBytes.Skip(0).Take(4).ToArray());
            var inclination = GetFloatValue(basicMeasurementsBytes.Skip(4).Take(4).ToArray());
            var pointToPointAzimuth = GetFloatValue(basicMeasurementsBytes.Skip(8).Take(4).ToArray());
            var distUnit = GetShortValue(basicMeasurementsBytes.Skip(12).Take(2).ToArray());
            var angleInclUnit = GetShortValue(basicMeasurementsBytes.Skip(14).Take(2).ToArray());
            var anglePPAzUnit = GetShortValue(basicMeasurementsBytes.Skip(16).Take(2).ToArray());
            var imuStatus = GetShortValue(basicMeasurementsBytes.Skip(18).Take(2).ToArray());

            // This relies on the numeric order of the enums. A code above every AreaUnitEnum value
            // is a volume unit. A code above every LengthUnitEnum value, but not above the area
            // values, is an area unit. Volume and area results ignore the angle fields.
            // Cast<short> needs these enums to have short as their underlying type.
            var isVolume = distUnit > Enum.GetValues(typeof(AreaUnitEnum)).Cast<short>().Max();
            if (isVolume)
            {
                return new VolumeBluetoothResponse(rawData, new MeasuredVolumeValue(distance, (VolumeUnitEnum)distUnit).FilterNull());
            }

            var isArea = distUnit > Enum.GetValues(typeof(LengthUnitEnum)).Cast<short>().Max();
            if (isArea)
            {
                return new AreaBluetoothResponse(rawData, new MeasuredAreaValue(distance, (AreaUnitEnum)distUnit).FilterNull());
            }

            MeasuredLengthValue lenValue = null;

            // A unit code of -9999 is replaced by a fixed unit: MeterMm for the length and DegPm90
            // for both angles. Any other code is cast straight to the enum.
            if (distance.FilterNull() != null)
                lenValue = distUnit == Convert.ToInt16("-9999")
                    ? new YetiMeasuredLengthValue(distance, LengthUnitEnum.MeterMm).FilterNull()
                    : new YetiMeasuredLengthValue(distance, (LengthUnitEnum)distUnit).FilterNull();

            MeasuredAngleValue anglInclValue = null;

            if (inclination.FilterNull() != null)
                anglInclValue = angleInclUnit == Convert.ToInt16("-9999") ?
                    new MeasuredAngleValue(inclination, AngleUnitEnum.DegPm90).FilterNull() :
                    new MeasuredAngleValue(inclination, (AngleUnitEnum)angleInclUnit).FilterNull();

            MeasuredAngleValue p2pAzValue = null;

            if (pointToPointAzimuth.FilterNull() != null)
                p2pAzValue = anglePPAzUnit == Convert.ToInt16("-9999")
                    ? new MeasuredAngleValue(pointToPointAzimuth,AngleUnitEnum.DegPm90).FilterNull()
                    : new MeasuredAngleValue(pointToPointAzimuth, (AngleUnitEnum)anglePPAzUnit).FilterNull();

            // Order matters here. If azimuth is present, the full response is returned. Otherwise
            // inclination gives distance plus inclination, and failing that, distance only.
            // lenValue may still be null in any of these.
            if (!object.Equals(p2pAzValue, null))
                return new MeasurementYetiResponse(rawData, lenValue, anglInclValue, p2pAzValue, imuStatus);

            if (!object.Equals(anglInclValue, null))
                return new DistanceAndInclinationYetiResponse(rawData, lenValue, anglInclValue, imuStatus);

            return new DistanceYetiResponse(rawData, lenValue, imuStatus);
        }
    }
}
