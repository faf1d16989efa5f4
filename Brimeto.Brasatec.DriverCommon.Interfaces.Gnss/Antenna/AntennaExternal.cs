/*
 * Describes an external GNSS antenna as a plain holder of values set through its constructors and
 * setters. Type always reports External, and TrueAntennaHeight is readonly, so it can only be set
 * by a constructor. The ID, serial number and height configuration have virtual setters, so
 * derived classes may intercept changes.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Antenna;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Antenna
{
    public class AntennaExternal : IAntennaExternal
    {
        private IEnumerable<MeasurementMethod> _listSupportedMeasurementMethods;
        private readonly double _trueAntennaHeight;
        private AntennaHeightConfiguration _heightConfiguration;
        private int _id;
        private string _serialNumber;

        /// <summary>
        /// Leaves ID at 0, the serial number and measurement method list null, and the height
        /// configuration at its default.
        /// </summary>
        public AntennaExternal(double trueAntennaHeight)
        {
            _trueAntennaHeight = trueAntennaHeight;
        }

        /// <summary>
        /// Leaves the serial number and the supported measurement method list null.
        /// </summary>
        public AntennaExternal(int id, AntennaHeightConfiguration antennaHeight, double trueAntennaHeight)
        {
            ID = id;
            HeightConfiguration = antennaHeight;
            _trueAntennaHeight = trueAntennaHeight;
        }

        public AntennaExternal(int id, string serial, AntennaHeightConfiguration antennaHeight, IEnumerable<MeasurementMethod> measurementMethods, double trueAntennaHeight)
        {
            ID = id;
            SerialNumber = serial;
            HeightConfiguration = antennaHeight;
            _listSupportedMeasurementMethods = measurementMethods;
            _trueAntennaHeight = trueAntennaHeight;
        }

        public AntennaType Type
        {
            get { return AntennaType.External; }
        }

        public virtual double TrueAntennaHeight
        {
            get { return _trueAntennaHeight; }
        }

        public virtual AntennaHeightConfiguration HeightConfiguration
        {
            get { return _heightConfiguration; }
            set
            {
                _heightConfiguration = value;
            }
        }

        /// <summary>
        /// Returns the stored sequence reference as it is, so it is null unless the five-argument
        /// constructor received a non-null sequence.
        /// </summary>
        public virtual IEnumerable<MeasurementMethod> ListSupportedMeasurementMethods()
        {
            return _listSupportedMeasurementMethods;
        }

        public virtual int ID
        {
            get { return _id; }
            set
            {
                _id = value;
            }
        }

        public virtual string SerialNumber
        {
            get { return _serialNumber; }
            set
            {
                _serialNumber = value;
            }
        }
    }
}
