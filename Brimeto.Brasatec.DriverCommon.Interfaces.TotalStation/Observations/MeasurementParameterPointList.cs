/*
 * Holds a collection of spherical 3D points as a measurement parameter whose Type reports the
 * point-list kind. There is no constructor, so PointList is null until assigned, and the
 * collection is kept by reference.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Utilities.Point;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    /// <summary>
    /// List of points measurement parameter. 
    /// </summary>
    public class MeasurementParameterPointList : Brasatec.Interfaces.TotalStation.Observations.IMeasurementParameterPointList
    {
        #region Fields
        /// <summary>
        /// List of points.
        /// </summary>
        private ICollection<Spherical3DPoint> _pointList;
        #endregion
        
        #region Properties
        /// <inheritdoc />
        public MeasurementParameterType Type
        {
            get { return MeasurementParameterType.MeasurementParameterPointList; }
        }

        /// <inheritdoc />
        public virtual ICollection<Spherical3DPoint> PointList
        {
            get { return _pointList; }
            // Accepts null or any collection without checks; the getter hands back the same
            // instance, so changes made through either reference are seen by both.
            set { _pointList = value; }
        }
        #endregion
    }
}
