/*
 * Maps MotionSensorState values to MotionSensorStateProxy values, using only the inherited
 * MappingTable behaviour.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss;

namespace App.Gnss
{
	internal class MotionSensorStateMap : MappingTable<MotionSensorStateMap, MotionSensorState, MotionSensorStateProxy>
	{
	}
}
