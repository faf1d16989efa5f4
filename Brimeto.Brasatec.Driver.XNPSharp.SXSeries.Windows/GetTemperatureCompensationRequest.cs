/*
 * Represents the request that asks the device for its temperature compensation coefficients, with
 * function id 4, interface 4 and a default timeout of 4. It has no payload: ToBinaryStream writes
 * nothing, and ParseBinaryStream reads nothing and only sets the base Parsed state to Complete.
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
    internal class GetTemperatureCompensationRequest : DeviceRequest<GetTemperatureCompensationRequest>
    {
        /// <summary>
        /// Same id as GetTemperatureCompensationResponse, which carries the coefficients back.
        /// </summary>
        public const byte GetTemperatureCompensationId = 4;

        public GetTemperatureCompensationRequest()
        {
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

        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {

            try
            {
                // There is no body to read, so parsing only records success.
                base.Parsed = ParsedStatus.Complete;

            }
            catch (Exception e)
            {
                Debug.WriteLine(string.Concat("Exception Error: "), e.ToString());
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
