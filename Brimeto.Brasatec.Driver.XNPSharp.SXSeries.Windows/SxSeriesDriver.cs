/*
 * Declares the SX series instrument driver: the connection types and disconnect modes it offers,
 * and, for each connection type, the parameters it asks for. On request from the base class it
 * creates its driver information and sensor objects. Most of the code turns protocol errors into
 * exceptions. InternalMapToException lets the base class try first, then sends hardware and
 * function errors to two static mappers. Each mapper switches on the error code's byte value and
 * returns an exception with a fixed text, falling back to a BrasatecException that carries the
 * code.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Contracts;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;

namespace DeviceMessages
{
    /// <summary>
    /// The attribute names SxDriverInformation, the same type that CreateDriverInformation builds,
    /// so the declared and created information types match.
    /// </summary>
    [SensorDriver(typeof(SxDriverInformation))]
    internal class SxSeriesDriver : Brimeto.Brasatec.Driver.XNPCommon.DriverBase
    {
        /// <summary>
        /// The constructor is private, so other types cannot create this class with new; the
        /// license goes straight to the base class.
        /// </summary>
        private SxSeriesDriver(IApplicationLicense license)
            : base(license)
        { }

        /// <summary>
        /// An iterator, so the values are produced lazily in this fixed order each time the
        /// sequence is enumerated.
        /// </summary>
        public override IEnumerable<ConnectionType> ListAllConnectionTypes()
        {
            yield return ConnectionType.BluetoothConnection;
            yield return ConnectionType.TcpIpConnection;
            yield return ConnectionType.SerialConnection;
        }

        /// <summary>
        /// Lists the supported disconnect modes in a fixed order, produced lazily like the
        /// connection types.
        /// </summary>
        public override IEnumerable<DisconnectMode> ListAllDisconnectModes()
        {
            yield return DisconnectMode.ReleaseConnectionLock;
            yield return DisconnectMode.SwitchOffInstrument;
            yield return DisconnectMode.NoAction;
        }

        /// <summary>
        /// This constant is the driver's name as reported to callers.
        /// </summary>
        public override string Name() { return "SXSeries"; }

        /// <summary>
        /// This function is used if we need to expose some more information about a sensor/driver.
        /// </summary>
        public override IEnumerable<ConnectionParameterType> ListAllConnectionParameterTypes(ConnectionType connectionType)
        {
            // Because the method uses yield, nothing here runs at call time: the
            // NotSupportedException for an unknown connection type is thrown only when enumeration
            // of the returned sequence begins.
            switch (connectionType)
            {
                case ConnectionType.BluetoothConnection:
                    {
                        // Bluetooth and TCP/IP ask for the same four parameters, in the same
                        // order.
                        yield return ConnectionParameterType.SerialNumber;
                        yield return ConnectionParameterType.HardwareID;
                        yield return ConnectionParameterType.MacAddress;
                        yield return ConnectionParameterType.ModelName;
                        // yield break ends the sequence here, so this case returns nothing from
                        // the cases below.
                        yield break;
                    }
                case ConnectionType.TcpIpConnection:
                    {
                        yield return ConnectionParameterType.SerialNumber;
                        yield return ConnectionParameterType.HardwareID;
                        yield return ConnectionParameterType.MacAddress;
                        yield return ConnectionParameterType.ModelName;
                        yield break;
                    }
                case ConnectionType.SerialConnection:
                    {
                        // Serial drops the MAC address and asks for a baud rate and COM ports
                        // instead, giving five parameters rather than four.
                        yield return ConnectionParameterType.SerialNumber;
                        yield return ConnectionParameterType.HardwareID;
                        yield return ConnectionParameterType.BaudRate;
                        yield return ConnectionParameterType.ComPorts;
                        yield return ConnectionParameterType.ModelName;
                        yield break;
                    }
                default:
                    // Reached for any connection type other than the three returned by
                    // ListAllConnectionTypes.
                    throw new System.NotSupportedException("Unsupported connection type.");
            }
        }

        protected override IDriverInformation CreateDriverInformation()
        {
            // A new information object is returned on every call; nothing here caches it.
            return new SxDriverInformation();
        }

        protected override ISensor CreateSensorInternal()
        {
            // The sensor gets this driver instance, so its requests go through the driver that
            // created it.
            return new InstrumentSensor(this);
        }

        protected override BrasatecException InternalMapToException(Brimeto.Core.XnpProtocol.RequestStatus status, Brimeto.Core.XnpProtocol.GenericError genericError, List<string> rootCauses)
        {
            // The base mapping is tried first and its result wins whenever it is not null, so this
            // override only decides the cases the base class leaves unmapped.
            BrasatecException returnVal = base.InternalMapToException(status, genericError, rootCauses);
            if (returnVal != null)
                return returnVal;

            // A missing error object is replaced by a default-constructed one, so the property
            // reads below never dereference null.
            if ( genericError == null )
                genericError = new Brimeto.Core.XnpProtocol.GenericError();
            string errorString = genericError.ErrorString;

            // A status of Ok reaching this point means the base class found no mapping for it; it
            // still yields an exception, and the error text is appended.
            if (status == Brimeto.Core.XnpProtocol.RequestStatus.Ok)
                return new BrasatecException("Unexpected Exception, RequestStatus = OK " + errorString, (byte)genericError.ErrorCode);

            // The status picks the mapper: hardware and function errors get descriptive messages,
            // and any other status keeps the device's own error string and code.
            switch (status)
            {
                 case Brimeto.Core.XnpProtocol.RequestStatus.HardwareError:
                    return MapHardwareErrorToException(genericError);

                case Brimeto.Core.XnpProtocol.RequestStatus.FunctionError:
                    return MapFunctionErrorToException(genericError);

                default:
                    // Unlike the Ok case above, this message is the bare error string with no
                    // added prefix.
                    return new BrasatecException(genericError.ErrorString, (byte)genericError.ErrorCode);
            }
        }

        /// <summary>
        /// Turns a hardware error code into an exception with a fixed description. Known codes give
        /// a SensorException whose message drops the numeric code; unknown codes give an
        /// BrasatecException that keeps it.
        /// </summary>
        private static BrasatecException MapHardwareErrorToException(Brimeto.Core.XnpProtocol.GenericError genericError)
        {
            // Every known-code message below appends this string directly after its fixed text,
            // with no separator.
            Brimeto.Types.TStringA errorString = genericError.ErrorString;
            // The code is narrowed through a byte cast and then read as a SensorErrorCode, so only
            // its byte value decides the case. A value matching none of the listed members goes to
            // the default branch.
            switch ((SensorErrorCode)(byte)genericError.ErrorCode)
            {
                case SensorErrorCode.HwInternalError:
                    // Known hardware codes produce a SensorException whose message is the fixed
                    // description followed by the device's error string.
                    return new SensorException("General failure of a Hardware part." + errorString);

                case SensorErrorCode.FlashError:
                    return new SensorException("An error in flash, as an example the checksum is corrupt." + errorString);

                case SensorErrorCode.RamError:
                    return new SensorException("An error in ram, as an example a RAM test failed." + errorString);

                case SensorErrorCode.IicError:
                    return new SensorException("Failed reading I2C." + errorString);

                case SensorErrorCode.SmsbHardwareError:
                    return new SensorException("An error in Smsb." + errorString);

                case SensorErrorCode.SmsbLightLow:
                    return new SensorException("Smsb Light Intensity Low." + errorString);

                case SensorErrorCode.CamdCaptureFailed:
                    return new SensorException("Framecapture in cam driver failed." + errorString);

                case SensorErrorCode.FilesystemError:
                    return new SensorException("Problem with file-system." + errorString);

                case SensorErrorCode.OnewireMissingBoard:
                    return new SensorException("Missing one-wire board." + errorString);


                default:
                    // An unrecognized hardware code keeps its byte value in the exception, so
                    // callers can still tell different unknown codes apart.
                    return new BrasatecException("Hardware error " + errorString, (byte)genericError.ErrorCode);
            }

        }

        /// <summary>
        /// Turns a function error code into an exception, following the same rules as the hardware
        /// mapping: known codes give a SensorException with a description, everything else gives an
        /// BrasatecException that keeps the numeric code.
        /// </summary>
        private static BrasatecException MapFunctionErrorToException(Brimeto.Core.XnpProtocol.GenericError genericError)
        {
            // As in the hardware mapper, each known-code message below is its fixed text with this
            // string appended.
            Brimeto.Types.TStringA errorString = genericError.ErrorString;
            // The same byte narrowing as in the hardware mapper, read here as a FunctionErrorCode
            // instead.
            switch ((FunctionErrorCode)(byte)genericError.ErrorCode)
            {
                case FunctionErrorCode.FixErrorAbsAngPosLost:
                    // Each recognized function code returns a SensorException with its own
                    // description, so callers can catch SensorException separately from the
                    // generic errors returned by the last branches.
                    return new SensorException("The absolut angle position is lost." + errorString);

                case FunctionErrorCode.FirmwareComError:
                    return new SensorException("No connection with another firmware-module" + errorString);

                case FunctionErrorCode.EsiRtfsTimeSyncError:
                    return new SensorException("Error when doing time-sync" + errorString);

                case FunctionErrorCode.Rpc32MessageFpgaError:
                    return new SensorException("Fpga-error." + errorString);

                case FunctionErrorCode.RequiresKxyCalibration:
                    return new SensorException("Calibration needs to run the function." + errorString);

                case FunctionErrorCode.DefTimeoutWaitingForStaticControlEvents:
                    return new SensorException("Timeout waiting for static control events from deflection" + errorString);

                case FunctionErrorCode.ServoErrorFrictionDetected:
                    return new SensorException("Servo in friction mode." + errorString);
                case FunctionErrorCode.FixErrorBadSlopeDistance:
                    return new SensorException("Invalid slope distance" + errorString);

                case FunctionErrorCode.FixErrorSrxPllNotLocked:
                    return new SensorException("Problem locking PLL on SRX board." + errorString);

                case FunctionErrorCode.ServoErrorEndstop:
                    return new SensorException("Servo on vertical end stop." + errorString);

                case FunctionErrorCode.FixErrorTiltNotOk:
                    return new SensorException("Tilt isn't in state Ok." + errorString);

                case FunctionErrorCode.HpsTrackingError:
                    return new SensorException(" Timeout waiting for tracking events." + errorString);

                case FunctionErrorCode.FixErrorTimeoutWaitingForPositionComplete:
                    return new SensorException("Timeout wailting fot positioning complete." + errorString);

                case FunctionErrorCode.FixErrorComputeVariableAreaFailed:
                    return new SensorException("Variable area is corrupt and unsuable." + errorString);

                // The EDM cases that follow describe faults in the distance measurement
                // electronics and the boards and controllers it talks to.
                case FunctionErrorCode.EdmErrorCheckSumSpi:
                    return new SensorException("Check sum error in SPI communication with GWI Controller." + errorString);

                case FunctionErrorCode.EdmErrorFailedSpiPackageCount:
                    return new SensorException("EDM flag mismatch in package count via SPI to GWI controller." + errorString);

                case FunctionErrorCode.EdmErrorEdmFlagFromDafneSpi:
                    return new SensorException("GWI Controller flag transfer problem via SPI to EDM." + errorString);

                case FunctionErrorCode.EdmErrorGwiStepped:
                    return new SensorException("GWI Contoller flag GW sliped at least one step." + errorString);

                case FunctionErrorCode.EdmErrorInvalidGwiAppl:
                    return new SensorException("GWI Controller is missing valid application." + errorString);

                case FunctionErrorCode.EdmErrorMissingPrfReference:
                    return new SensorException("EDM is missing valid reference pulse." + errorString);

                case FunctionErrorCode.EdmErrorPrfLostToSenderFpga:
                    return new SensorException("EDM lost PRF singal from Dafne@SRX to sender." + errorString);

                case FunctionErrorCode.EdmErrorLaserSafetyAlarm:
                    return new SensorException("Laser Safety alarm from EDM." + errorString);

                case FunctionErrorCode.EdmErrorDafneFpgaErrorInt:
                    return new SensorException("Dafne FPGA@SRX is flagging error via interrupt to EDM FW." + errorString);

                case FunctionErrorCode.EdmErrorApdBroken:
                    return new SensorException("RFE  board is flagging broken APD." + errorString);

                case FunctionErrorCode.EdmErrorTempWarning:
                    return new SensorException("A sensor is warning for temperature high, not critical." + errorString);

                case FunctionErrorCode.EdmErrorTempShutdown:
                    return new SensorException("A temperature sensor is flagging over heat and critical." + errorString);

                case FunctionErrorCode.EdmErrorLaserCoefficients:
                    return new SensorException("EDM is missing valid coefficients for pump plasers and can not switch them on." + errorString);

                case FunctionErrorCode.EdmErrorSeedLaserTempTimeout:
                    return new SensorException("Edm sender has a time out withing for seed laser to reach temperature." + errorString);

                case FunctionErrorCode.EdmErrorFatBoard:
                    return new SensorException("Edm FW has problem interpret signals on FAT board." + errorString);

                case FunctionErrorCode.EdmErrorValueNotPossible:
                    return new SensorException("A sensor value was not  realistics or not possible to read." + errorString);

                case FunctionErrorCode.EdmErrorRfeBoard:
                    return new SensorException("Edm FW has problem interpret signals on RFE board." + errorString);

                case FunctionErrorCode.EdmErrorSrxFw:
                    return new SensorException("EDM FW. Problem reading data from Dafne FPGA on SRX board." + errorString);

                case FunctionErrorCode.TmeTargetUnstableOutliers:
                    return new SensorException("Target is unstable and too many outliers." + errorString);

                // The vision cases report template-matching failures; the message says whether the
                // frame was too large or the match was too weak.
                case FunctionErrorCode.VisionErrorMatchingFrameOutsideImage:
                    return new SensorException("The chosen frame is larger than target frame." + errorString);

                case FunctionErrorCode.VisionErrorExtendedFrameOutsideImage:
                    return new SensorException("The template matching extended frame is larger than the target frame." + errorString);

                case FunctionErrorCode.VisionErrorMatchingValueBelowThreshold:
                    return new SensorException("The template matching result value fails to reach the threshold. This means a bad matching." + errorString);

                case FunctionErrorCode.VisionErrorMatchingLocationIsOnEdge:
                    return new SensorException("Best matching ended up in the edge of the extended frame. This normally means a bad matching." + errorString);

                case FunctionErrorCode.ErrOffsetTooLarge:
                case FunctionErrorCode.LazerFunctionError:
                    return new BrasatecException("Function error " + errorString, (byte)genericError.ErrorCode);

                default:
                    // Codes with no specific case become a BrasatecException with a "Function
                    // error" prefix and the byte-narrowed code.
                    return new BrasatecException("Function error " + errorString, (byte)genericError.ErrorCode);
            }
        }

    }
}
