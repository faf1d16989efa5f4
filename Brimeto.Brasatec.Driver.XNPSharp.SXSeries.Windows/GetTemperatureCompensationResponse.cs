/*
 * Carries the device's reply to the get-temperature-compensation request: a single
 * TemperatureCompensationCoefficients value, with function id 4, interface 4 and timeout 4.
 * ToBinaryStream hands the writing to the coefficients' own serializer. ParseBinaryStream unpacks
 * one coefficients value with Globals.UnPack and replaces the held instance. It then sets Parsed
 * to Complete, or on an exception sets it to Failed and rethrows.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [ResponseAttribute()]
    internal class GetTemperatureCompensationResponse : DeviceResponse<GetTemperatureCompensationResponse>
    {
        private TemperatureCompensationCoefficients _temperatureCompensationCoefficients;

        public const byte GetTemperatureCompensationId = 4;
        public GetTemperatureCompensationResponse()
        {
            // The default constructor creates an empty coefficients object, so ToBinaryStream on a
            // new response does not call a method on a null field.
            _temperatureCompensationCoefficients = new TemperatureCompensationCoefficients();
        }

        public GetTemperatureCompensationResponse(TemperatureCompensationCoefficients temperatureCompensationCoefficients)
        {
            // The caller's instance is kept by reference, so later changes to that object show up
            // in what this response serializes.
            _temperatureCompensationCoefficients = temperatureCompensationCoefficients;
        }

        public TemperatureCompensationCoefficients TemperatureCompensation
        {
            get { return _temperatureCompensationCoefficients; }
            set { _temperatureCompensationCoefficients = value; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return GetTemperatureCompensationId; }
        }

        public override string Func_Name
        {
            get { return "GetTemperatureCompensationCoefficients"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 4; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 4; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                _temperatureCompensationCoefficients.ToBinaryStream(writer);
            }
            catch (Exception ex)
            {
                Debug.WriteLine(string.Concat("Exception Error: "), ex.ToString());
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {

            try
            {
                // UnPack assigns the field through out, so any instance set earlier through the
                // constructor or property is replaced by the parsed one.
                Globals.UnPack(reader, out _temperatureCompensationCoefficients);
                //in the end of parse, the tsp_status must set to ParsedStatus.PARSED or ParsedStatus.BAD_PARSED
                base.Parsed = ParsedStatus.Complete;

            }
            catch (Exception ex)
            {
                Debug.WriteLine(string.Concat("Exception Error: "), ex.ToString());
                // On failure the field may not hold a complete value; Failed records that before
                // the exception reaches the caller.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
