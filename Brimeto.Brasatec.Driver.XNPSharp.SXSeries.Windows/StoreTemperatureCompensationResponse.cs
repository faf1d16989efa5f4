/*
 * Represents the device's acknowledgement of a stored temperature compensation set, with function
 * id 3, interface 4 and timeout 4. The acknowledgement has no payload. ToBinaryStream writes
 * nothing, and ParseBinaryStream reads nothing and only sets Parsed to Complete.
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
    internal class StoreTemperatureCompensationResponse : DeviceResponse<StoreTemperatureCompensationResponse>
    {
        /// <summary>
        /// Must match StoreTemperatureCompensationRequest.StoreTemperatureCompensationId, so that
        /// the request and its acknowledgement share function id 3.
        /// </summary>
        public const byte StoreTemperatureCompensationId = 3;
        public StoreTemperatureCompensationResponse()
        {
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

        }

        /**
          Parsing input binary stream.
          Parameters:

          count - incoming binary stream size
          */
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {

            try
            {
                // The acknowledgement carries no coefficients back, so parsing only records
                // success.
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
