/*
 * Represents the request that sends a set of temperature compensation coefficients to the device,
 * with function id 3, interface 4 and timeout 4. The payload is exactly one
 * TemperatureCompensationCoefficients value. ToBinaryStream hands it to the coefficients' own
 * serializer, and ParseBinaryStream reads it back with Globals.UnPack. Parsing sets Parsed to
 * Complete, or on an exception sets it to Failed and rethrows.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [RequestAttribute()]
    internal class StoreTemperatureCompensationRequest : DeviceRequest<StoreTemperatureCompensationRequest>
    {
        private TemperatureCompensationCoefficients _temperatureCompensationCoefficients;

        /// <summary>
        /// Same id as StoreTemperatureCompensationResponse, one below the get request's id of 4.
        /// </summary>
        public const byte StoreTemperatureCompensationId = 3;


        public StoreTemperatureCompensationRequest()
        {
            // An empty coefficients object is created here, so serializing a default-built request
            // does not call a method on a null field.
            _temperatureCompensationCoefficients = new TemperatureCompensationCoefficients();
        }

        public StoreTemperatureCompensationRequest(TemperatureCompensationCoefficients temperatureCompensationCoefficients)
        {
            // The caller's object is stored by reference, so changing it before sending changes
            // the bytes that are sent.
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
            get { return StoreTemperatureCompensationId; }
        }

        public override string Func_Name
        {
            get { return "StoreTemperatureCompensationCoefficients"; }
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
                // The request body is just the coefficients' own serialized form, with nothing
                // written before or after it.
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
                // The field is replaced by the unpacked instance, and any object given earlier
                // through the constructor or property is no longer used.
                Globals.UnPack(reader, out _temperatureCompensationCoefficients);
                //in the end of parse, the tsp_status must set to ParsedStatus.PARSED or ParsedStatus.BAD_PARSED
                base.Parsed = ParsedStatus.Complete;

            }
            catch (Exception ex)
            {
                Debug.WriteLine(string.Concat("Exception Error: "), ex.ToString());
                base.Parsed = ParsedStatus.Failed;
                // Failed is recorded before the rethrow, so callers that catch the exception can
                // still inspect the state.
                throw;
            }
        }
    }
}
