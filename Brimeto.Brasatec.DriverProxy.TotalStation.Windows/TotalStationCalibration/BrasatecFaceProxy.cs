/*
 * Exposes the instrument's telescope face (Face1 or Face2) through the common face interface by
 * forwarding to a native face proxy taken from the interface proxy. Every public member first
 * requires the shared sensor to report Connected and throws NotConnectedException otherwise. Faces
 * returned by the proxy are turned back into InstrumentFace values through the nested mapping
 * table.
 */
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace TotalStationCalibration
{
    internal class FaceControl : BrasatecFaceBase
    {
        private readonly CachingSensor sensor;
        private readonly IBrasatecFaceProxy faceProxy;
        private readonly object syncRoot = new object();

        public FaceControl(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            faceProxy = IBrasatecFaceProxy.getBrasatecFace(interfaceProxy);
        }

        /// <summary>
        /// This is an iterator, so neither the connection check nor the proxy call runs until the
        /// caller starts enumerating. A disconnected sensor therefore surfaces as an exception from
        /// the first MoveNext, not from this call.
        /// </summary>
        public override IEnumerable<InstrumentFace> ListSupportedInstrumentFaces()
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            var instrumentFaceVector = faceProxy.listSupportedInstrumentFaces();
            foreach (InstrumentFaceProxy current in instrumentFaceVector)
            {
                yield return FaceMappingTable.Map.MapValueToKey(current);
            }
        }

        public override InstrumentFace GetFace()
        {
            // Only this read takes syncRoot; ChangeFace and the face listing run without the lock.
            lock (syncRoot)
            {
                if (sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                return FaceMappingTable.Map.MapValueToKey(faceProxy.getFace());
            }
        }

        public override void ChangeFace()
        {
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            this.faceProxy.changeFace();
        }

        /// <summary>
        /// Two-way table pairing each InstrumentFace with its proxy value. Fill registers exactly
        /// these two pairs, and the members above use MapValueToKey to go from the proxy value to
        /// the InstrumentFace.
        /// </summary>
        private class FaceMappingTable : MappingTable<FaceMappingTable, InstrumentFace, InstrumentFaceProxy>
        {
            protected override void Fill()
            {
                Add(InstrumentFace.Face1, InstrumentFaceProxy.IF_Face1);
                Add(InstrumentFace.Face2, InstrumentFaceProxy.IF_Face2);
            }
        }
    }
}
