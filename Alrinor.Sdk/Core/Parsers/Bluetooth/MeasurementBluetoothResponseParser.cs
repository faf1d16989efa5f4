/*
 * Builds a measurement response from Bluetooth keys. It reads inclination, direction and distance
 * with their units, then picks the response type from the distance unit code and the device model
 * name prefix. Units found in the data update the shared context, and later replies without a unit
 * fall back on those stored values.
 */
using System;
using System.Linq;
using Alrinor.Sdk.Common.Internal.ParsersConstants;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Common.Public.Enums;
using Alrinor.Sdk.Core.Extensions;

namespace Alrinor.Sdk.Core.Parsers.Bluetooth
{
    internal class MeasurementBluetoothResponseParser : BluetoothResponseParserBase<IMeasureBluetoothResponse>
    {
        public MeasurementBluetoothResponseParser()
        {
            // Matches any reply carrying a key named by a public string field of
            // BluetoothMeasurement.
            Fields = PrepareFieldList(new BluetoothMeasurement());
        }

        protected override IMeasureBluetoothResponse Result(string rawData)
        {
            MeasuredAngleValue inclination  = null;

            const string inclinationKey = "DS_INCLINATION";
            if (ContainsValue(inclinationKey))
            {
                AngleUnitEnum inclinationUnit;
                if (ContainsValue("DS_INCLINATION_UNIT"))
                {
                    inclinationUnit = GetEnumValue<AngleUnitEnum>("DS_INCLINATION_UNIT");
                    // Stored so that a later reply carrying an inclination but no unit reuses this
                    // unit.
                    Context.SetCurrentInclinationUnit(inclinationUnit);
                }
                else
                    inclinationUnit = Context.CurrentInclinationUnit ?? AngleUnitEnum.DegPm180;

                inclination = new MeasuredAngleValue(GetFloatValue(inclinationKey), inclinationUnit).FilterNull();
            }

            MeasuredAngleValue direction  = null;
            var directionKey = "DS_DIRECTION";
            // The direction unit is never stored in the context; without a unit key it is
            // DegPm180.
            if (ContainsValue(directionKey))
                direction = !ContainsValue("DS_DIRECTION_UNIT")
                    ? new MeasuredAngleValue(GetFloatValue(directionKey), AngleUnitEnum.DegPm180).FilterNull()
                    : new MeasuredAngleValue(GetFloatValue(directionKey),
                            GetEnumValue<AngleUnitEnum>("DS_DIRECTION_UNIT"))
                        .FilterNull();

            // A missing unit key gives -1 and an all-zero one gives -9999, both below the codes
            // tested next, so such replies fall through to the length path.
            var distanceUnit = GetShortValue("DS_DISTANCE_UNIT");
            // A unit code above every area code is read as volume. This test comes first so that
            // such a code is not taken for area by the next test. Both tests need the enums'
            // underlying type to be Int16 for Cast<short> to work.
            if (distanceUnit > Enum.GetValues(typeof(AreaUnitEnum)).Cast<short>().Max())
                return new VolumeBluetoothResponse(rawData, new MeasuredVolumeValue(
                    GetFloatValue("DS_DISTANCE"), GetEnumValue<VolumeUnitEnum>("DS_DISTANCE_UNIT")).FilterNull());

            if (distanceUnit > Enum.GetValues(typeof(LengthUnitEnum)).Cast<short>().Max())
                return new AreaBluetoothResponse(rawData, new MeasuredAreaValue(
                    GetFloatValue("DS_DISTANCE"), GetEnumValue<AreaUnitEnum>("DS_DISTANCE_UNIT")).FilterNull());

            MeasuredLengthValue distance = null;
            const string distanceKey = "DS_DISTANCE";
            if (ContainsValue(distanceKey))
            {
                LengthUnitEnum distanceUnitValue;
                if (ContainsValue("DS_DISTANCE_UNIT"))
                {
                    distanceUnitValue = GetEnumValue<LengthUnitEnum>("DS_DISTANCE_UNIT");
                    Context.SetCurrentDistanceUnit(distanceUnitValue);
                }
                else
                    distanceUnitValue = Context.CurrentDistanceUnit ?? LengthUnitEnum.MeterMm;

                // ModelName is read here and below without a null check, so the context must hold
                // a model name.
                var hasExtendedInches = HasExtendedInches(Context.ModelName);
                if (hasExtendedInches)
                    distance = new InchesExtendedMeasuredLengthValue(GetFloatValue(distanceKey), distanceUnitValue)
                        .FilterNull();
                else
                    distance = new MeasuredLengthValue(GetFloatValue(distanceKey), distanceUnitValue).FilterNull();
            }

            // Example: model "D510" gives "D5", so with an inclination present the reply is
            // distance plus inclination, and direction is ignored.
            switch (Context.ModelName.Length >= 2 ? Context.ModelName.Substring(0, 2) : string.Empty)
            {
                case "D1":
                case "D2":
                    return new DistanceBluetoothResponse(rawData, distance);
                case "D5":
                    if (!Equals(inclination, null))
                        return new DistanceAndInclinationBluetoothResponse(rawData, distance,
                            inclination);
                    return new DistanceBluetoothResponse(rawData, distance);
            }

            // Only names of three or more characters reach this switch; for any prefix other than
            // E71 or E75, a present direction gives the full measurement.
            if (Context.ModelName.Length >= 3)
            {
                switch (Context.ModelName.Substring(0, 3))
                {
                    case "E71":
                        return new DistanceBluetoothResponse(rawData, distance);
                    case "E75":
                        if (!Equals(inclination, null))
                            return new DistanceAndInclinationBluetoothResponse(rawData, distance,
                                inclination);
                        return new DistanceBluetoothResponse(rawData, distance);
                    default:
                        if (!Equals(direction, null))
                            return new MeasurementBluetoothResponse(rawData, distance, inclination, direction);
                        break;
                }
            }

            // Reached for short names, for unknown names without a direction, and after the break
            // above.
            return Equals(inclination, null)
                ? new DistanceBluetoothResponse(rawData, distance)
                : new DistanceAndInclinationBluetoothResponse(rawData, distance, inclination);
        }

        private static bool HasExtendedInches(string modelName)
        {
            // D1, D1-1 and D2 must match exactly, E71 only as a prefix; a null name gives false.
            return modelName == "D1" || modelName == "D1-1" ||
                   modelName == "D2" || modelName?.StartsWith("E71") == true;
        }
    }
}
