/*
 * Sets and reads a device PIN and PUK through the sensor's instrument, bracketing each instrument
 * call with CommandBegin and CommandEnd. Both getters share one helper that fetches PIN and PUK
 * together and returns only the one asked for. Any failure is wrapped in a SensorException and
 * handed to LogAndThrowException.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Authentication;

namespace DeviceMessages
{
    internal class PinAuthentication : BrasatecAuthenticationBase
    {
        private readonly InstrumentSensor _sensor;

        public PinAuthentication(InstrumentSensor sensor)
        {
            _sensor = sensor;
        }

        /// <summary>
        /// Sets the new authentication pin.
        /// </summary>
        /// <param name="pin">The new pin.</param>
        /// <exception cref="System.ArgumentException">AuthenticationPin need to be 4 digits.</exception>
        public override void SetAuthenticationPin(string pin)
        {
            // Only the length is checked, before any command begins: "1234" passes, "123" throws.
            if (!pin.Length.Equals(4))
            {
                throw new System.ArgumentException(string.Format("The PIN length must be {0} digits.", 4), "AuthenticationPin");
            }

            _sensor.CommandBegin("SetAuthenticationPin");
            try
            {
                _sensor.Instrument.SetPin(pin);
            }
            catch (System.Exception ex)
            {
                _sensor.LogAndThrowException(Logger.GetMethodName(),
                    new SensorException("Failed to set Authentication PIN.", ex), "", "");
            }
            finally
            {
                // Runs even when SetPin fails, so every CommandBegin is paired with a CommandEnd.
                _sensor.CommandEnd();
            }
        }

        public override string GetAuthenticationPin()
        {
            string pin;
            string puk;
            // One instrument call yields both values; the PUK is discarded here, as the PIN is in
            // GetAuthenticationPuk.
            GetAuthentication("GetAuthenticationPin", out pin, out puk);
            return pin;
        }

        public override string GetAuthenticationPuk()
        {
            string pin;
            string puk;
            GetAuthentication("GetAuthenticationPuk", out pin, out puk);
            return puk;
        }

        private void GetAuthentication(string command, out string pin, out string puk)
        {
            _sensor.CommandBegin(command);
            try
            {
                _sensor.Instrument.GetPinPuk(out pin, out puk);
            }
            catch (System.Exception ex)
            {
                // Out parameters must be assigned on every path, including this catch, for the
                // method to compile.
                pin = string.Empty;
                puk = string.Empty;
                _sensor.LogAndThrowException(Logger.GetMethodName(),
                    new SensorException("Failed to get Authentication.", ex), "", "");
            }
            finally
            {
                _sensor.CommandEnd();
            }
        }
    }
}
