/*
 * Hands out total-station feature wrappers on demand. GetInterface<T> first checks that the
 * requested interface is supported. Then, under a lock on the shared interface dictionary, it
 * builds a wrapper for the first request of each listed interface and stores it under that
 * interface type. Each wrapper is built from this sensor and the feature handle that the
 * underlying sensor proxy returns for the matching BrasatecInterfaceTypeProxy member. Requests for
 * types already in the dictionary, and for types the chain does not list, go to the base class,
 * and unsupported requests return default(T).
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Tilt;
using Brimeto.Brasatec.Interfaces.Servo;
using Brimeto.Brasatec.Interfaces.Vision;
using Brimeto.Brasatec.Interfaces.Display;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Joystick;
using Brimeto.Brasatec.Interfaces.StatusLight;
using Brimeto.Brasatec.Interfaces.Corrections;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.ServiceInfo;
using Brimeto.Brasatec.Interfaces.InstrumentAccuracies;
using Brimeto.Brasatec.Interfaces.InstrumentEdmRange;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;
using Brimeto.Brasatec.Interfaces.Subscriptions;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming;
using Brimeto.Brasatec.Interfaces.TotalStation.RadioConfigurationTS;

using Brimeto.Brasatec.DriverCommon.Interfaces;

using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;

using Brimeto.Brasatec.DriverProxy.Scanner.Bridge.Features.Scan;

using Brimeto.Brasatec.DriverProxy.Vision.Bridge.Features.Vision;


namespace TotalStationCalibration
{
    // Use bridge base class ProxySensor to offer accss to the real sensor
    class CachingSensor : ProxySensor
    {
        // Define only one interface map thoughout the whole sensor interface chain made available via GetInterface<T>() 
        protected internal CachingSensor(IDriverProxy driverProxy) : base(driverProxy, ProxyTypeMap.Instance) { }

        // Need own implementation of GetInterface<T>() which handles TS interfaces
        public override T GetInterface<T>()
        {
            // This stays default(T), which is null for these interface types, when
            // IsSupported<T>() is false, so callers must be ready for a null result.
            T brasatecInterface = default(T);

            // The support check runs before the lock is taken, so an unsupported request never
            // waits on the dictionary and never creates a wrapper.
            if (IsSupported<T>())
            {
                // The check, the construction and the Add all run under one lock, which makes
                // lookup and insert a single step. Two threads asking for the same type at once
                // cannot both see it missing, so Add never meets an existing key, which would
                // throw ArgumentException. C# locks are reentrant, so if this thread locks the
                // same dictionary again, for example inside the base calls below, it does not
                // block.
                lock (_interfaceDictionary)
                {
                    // Each test below is an exact type equality, so only a request for the listed
                    // interface itself matches, and a request for a derived or related interface
                    // falls to the final else. Branch order changes only how many comparisons run
                    // before a match, not which wrapper is built.
                    if (_interfaceDictionary.ContainsKey(typeof(T)) == false)
                    {
                        // Interfaces might be new or if not they are not TS-concerned
                        if (typeof(T) == typeof(IBrasatecIdleAngles))
                        {
                            // The BrasatecInterfaceTypeProxy
                            // member passed in must match the requested interface, or the created
                            // object wraps the wrong feature.
                            IdleAnglesSource _proxyInterface = new IdleAnglesSource(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.IdleAngles));

                            // The entry is added before the cast and before the return, so later
                            // requests for IBrasatecIdleAngles take the cached path to the base
                            // class instead of building a second wrapper.
                            _interfaceDictionary.Add(typeof(IBrasatecIdleAngles), _proxyInterface);
                            // Casting through object turns a conversion from a concrete class to
                            // the type parameter T, which the compiler rejects, into a runtime
                            // cast. The branch has already proved that T is IBrasatecIdleAngles.
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecFace))
                        {
                            // For example, the first GetInterface<IBrasatecFace>() on a supported
                            // sensor misses the dictionary, fails the IdleAngles test and matches
                            // here. It wraps the Face feature handle, stores the wrapper under
                            // typeof(IBrasatecFace) and returns it. A second call finds the key
                            // and goes to the base class.
                            FaceControl _proxyInterface = new FaceControl(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Face));

                            _interfaceDictionary.Add(typeof(IBrasatecFace), _proxyInterface);
                            // Every path that sets brasatecInterface either builds and stores a
                            // wrapper or asks the base class; only the unsupported case leaves it
                            // at default(T).
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecJoystick))
                        {
                            // The wrapper gets this sensor as its first argument, so each wrapper
                            // holds a reference to this CachingSensor alongside its own feature
                            // handle.
                            JoystickInterface _proxyInterface = new JoystickInterface(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Joystick));

                            _interfaceDictionary.Add(typeof(IBrasatecJoystick), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }

                        else if (typeof(T) == typeof(IBrasatecMeasurement))
                        {
                            // The measurement object is stored under IBrasatecMeasurement only. Asking
                            // for any other interface it may also implement does not find this
                            // entry.
                            TotalStationMeasurement _proxyInterface = new TotalStationMeasurement(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Measurement));

                            _interfaceDictionary.Add(typeof(IBrasatecMeasurement), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }

                        else if (typeof(T) == typeof(IBrasatecMeasurePoints))
                        {
                            MeasurePointsSensor _proxyInterface = new MeasurePointsSensor(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.MeasurePoints));

                            // The dictionary key must be the same type the branch compared
                            // against. With a different key, typeof(T) would still be missing, so
                            // the next request would build again and call Add with the already
                            // stored wrong key, which throws ArgumentException.
                            _interfaceDictionary.Add(typeof(IBrasatecMeasurePoints), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecSearchAndMeasure))
                        {
                            // IBrasatecSearchAndMeasure and IBrasatecSearch are separate keys with
                            // separate wrappers and separate feature handles, so asking for one
                            // never returns or creates the other.
                            SearchAndMeasureInterface _proxyInterface = new SearchAndMeasureInterface(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.SearchAndMeasure));

                            _interfaceDictionary.Add(typeof(IBrasatecSearchAndMeasure), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecSearch))
                        {
                            // The feature lookup and the wrapper constructor run while the lock is
                            // held. A slow construction therefore delays every other GetInterface
                            // call on this sensor, even for unrelated types.
                            SearchProxy _proxyInterface = new SearchProxy(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Search));

                            _interfaceDictionary.Add(typeof(IBrasatecSearch), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecMultiTargetSearch))
                        {
                            MultiTargetSearch _proxyInterface = new MultiTargetSearch(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.MultiTargetSearch));

                            _interfaceDictionary.Add(typeof(IBrasatecMultiTargetSearch), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecServo))
                        {
                            // IBrasatecServo is cached apart from the focus interfaces, so a servo
                            // wrapper and focus wrappers can all exist for this sensor at the same
                            // time.
                            ServoProxy _proxyInterface = new ServoProxy(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Servo));

                            _interfaceDictionary.Add(typeof(IBrasatecServo), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecServoFocus))
                        {
                            // Focus and advanced focus are cached independently. Requesting both
                            // creates two objects, each bound to its own BrasatecInterfaceTypeProxy
                            // member.
                            ServoFocusAdapter _proxyInterface = new ServoFocusAdapter(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.ServoFocus));

                            _interfaceDictionary.Add(typeof(IBrasatecServoFocus), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecTargets))
                        {
                            BrasatecTargets _proxyInterface = new BrasatecTargets(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Targets));

                            _interfaceDictionary.Add(typeof(IBrasatecTargets), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecTracking))
                        {
                            // IBrasatecTracking and IBrasatecTrackLight are matched and stored
                            // under different keys, each with its own feature handle.
                            TrackingProxy _proxyInterface = new TrackingProxy(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Tracking));

                            _interfaceDictionary.Add(typeof(IBrasatecTracking), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecTrackLight))
                        {
                            TrackLightProxy _proxyInterface = new TrackLightProxy(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.TrackLight));

                            _interfaceDictionary.Add(typeof(IBrasatecTrackLight), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecTilt))
                        {
                            // Tilt and tilt compensator use different BrasatecInterfaceTypeProxy
                            // members and different keys. Keep them paired correctly when editing.
                            TiltSensor _proxyInterface = new TiltSensor(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Tilt));

                            _interfaceDictionary.Add(typeof(IBrasatecTilt), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecServiceInfo))
                        {
                            TotalStationServiceInfo _proxyInterface = new TotalStationServiceInfo(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.ServiceInfo));

                            _interfaceDictionary.Add(typeof(IBrasatecServiceInfo), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecPpmCorrectionParameter))
                        {
                            // If the getInterface call or the constructor throws here, nothing has
                            // been added yet and the lock statement releases the lock. The next
                            // request for this type then tries the construction again.
                            PpmCorrectionBridge _proxyInterface = new PpmCorrectionBridge(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.PpmCorrectionParameter));

                            _interfaceDictionary.Add(typeof(IBrasatecPpmCorrectionParameter), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecPressure))
                        {
                            PressureSensorBridge _proxyInterface = new PressureSensorBridge(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Pressure));

                            _interfaceDictionary.Add(typeof(IBrasatecPressure), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecTiltCompensator))
                        {
                            TiltCompensator _proxyInterface = new TiltCompensator(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.TiltCompensator));

                            _interfaceDictionary.Add(typeof(IBrasatecTiltCompensator), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecReticle))
                        {
                            ReticleProxy _proxyInterface = new ReticleProxy(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Reticle));

                            _interfaceDictionary.Add(typeof(IBrasatecReticle), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecTargetAimingBeta))
                        {
                            TargetAimer _proxyInterface = new TargetAimer(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.TargetAimingBeta));

                            _interfaceDictionary.Add(typeof(IBrasatecTargetAimingBeta), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecTargetIdScanning))
                        {
                            TargetIdScanner _proxyInterface = new TargetIdScanner(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.TargetIdScanning));

                            _interfaceDictionary.Add(typeof(IBrasatecTargetIdScanning), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecCalibration))
                        {
                            // The calibration wrapper follows the same pattern: it is built once
                            // per sensor on first request, and requests after that go to the base
                            // class.
                            CalibrationMapper _proxyInterface = new CalibrationMapper(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Calibration));

                            _interfaceDictionary.Add(typeof(IBrasatecCalibration), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecCorrectionValues))
                        {
                            CorrectionValues _proxyInterface = new CorrectionValues(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.CorrectionValues));

                            _interfaceDictionary.Add(typeof(IBrasatecCorrectionValues), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecRadioConfigurationTS))
                        {
                            RadioConfigurationTSProxy _proxyInterface = new RadioConfigurationTSProxy(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.RadioConfigurationTS));

                            _interfaceDictionary.Add(typeof(IBrasatecRadioConfigurationTS), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecVision))
                        {
                            // BrasatecVision comes from the vision bridge namespace imported
                            // above, yet it is cached and returned exactly like the total-station
                            // wrappers.
                            BrasatecVision _proxyInterface = new BrasatecVision(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Vision));

                            _interfaceDictionary.Add(typeof(IBrasatecVision), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecScanner))
                        {
                            // The scanner has its own implementation
                            BrasatecScanner _proxyInterface = new BrasatecScanner(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Scanner));

                            // The scanner wrapper is stored under typeof(IBrasatecScanner) only,
                            // so a request for any other interface it may implement does not find
                            // this entry.
                            _interfaceDictionary.Add(typeof(IBrasatecScanner), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecDisplayBeta))
                        {
                            // Interfaces with Beta in their names are matched like any other; the
                            // key is the exact Beta interface type.
                            TotalStationDisplay _proxyInterface = new TotalStationDisplay(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.DisplayBeta));

                            _interfaceDictionary.Add(typeof(IBrasatecDisplayBeta), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecStatusLight))
                        {
                            StatusLightSensor _proxyInterface = new StatusLightSensor(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.StatusLight));

                            _interfaceDictionary.Add(typeof(IBrasatecStatusLight), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecLaserPlummet))
                        {
                            LaserPlummetInterface _proxyInterface = new LaserPlummetInterface(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.LaserPlummet));

                            _interfaceDictionary.Add(typeof(IBrasatecLaserPlummet), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecHorizontalAngleAdjustment))
                        {
                            HorizontalAngleAdjuster _proxyInterface = new HorizontalAngleAdjuster(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.HorizontalAngleAdjustment));

                            _interfaceDictionary.Add(typeof(IBrasatecHorizontalAngleAdjustment), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecServoFocusAdvanced))
                        {
                            // The advanced focus branch sits far from IBrasatecServoFocus in the
                            // chain, but with exact type matches its position has no effect on the
                            // result.
                            ServoFocusAdvancedAdapter _proxyInterface = new ServoFocusAdvancedAdapter(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.ServoFocusAdvanced));

                            _interfaceDictionary.Add(typeof(IBrasatecServoFocusAdvanced), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecInstrumentAccuracies))
                        {
                            SensorInstrumentAccuracies _proxyInterface = new SensorInstrumentAccuracies(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.InstrumentAccuracies));

                            _interfaceDictionary.Add(typeof(IBrasatecInstrumentAccuracies), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecInstrumentEdmRange))
                        {
                            InstrumentEdmRangeInterface _proxyInterface = new InstrumentEdmRangeInterface(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.InstrumentEdmRange));

                            _interfaceDictionary.Add(typeof(IBrasatecInstrumentEdmRange), _proxyInterface);
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecIdleData))
                        {
                            IdleDataSource _proxyInterface = new IdleDataSource(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.IdleData));

                            _interfaceDictionary.Add(typeof(IBrasatecIdleData), _proxyInterface);
                            // IBrasatecIdleData is a separate key from IBrasatecIdleAngles at the
                            // top of the chain, each with its own feature handle and wrapper.
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else if (typeof(T) == typeof(IBrasatecSubscriptions))
                        {
                            SubscriptionManager _proxyInterface = new SubscriptionManager(this, _sensorProxy.getInterface(BrasatecInterfaceTypeProxy.Subscriptions));

                            _interfaceDictionary.Add(typeof(IBrasatecSubscriptions), _proxyInterface);
                            // To add another interface, insert an else-if before the final else
                            // that keeps the same three steps: build with the matching
                            // BrasatecInterfaceTypeProxy member, Add under the compared type, then
                            // cast through object.
                            brasatecInterface = (T)(object)_proxyInterface;
                        }
                        else
                        {
                            // Types the chain does not list go to the base implementation and are
                            // not added to the dictionary here. Each such request walks the whole
                            // chain again and reaches this else while still holding the lock.
                            brasatecInterface = base.GetInterface<T>();
                        }
                    }
                    else
                    {
                        // An already stored type is not read back from the dictionary here; the
                        // base GetInterface<T>() is asked instead. What a repeat request returns
                        // therefore comes from the base implementation.
                        brasatecInterface = base.GetInterface<T>();
                    }
                }
            }

            // This returns the new wrapper on a first request, the base result for stored or
            // unlisted types, and default(T) when the type is unsupported.
            return brasatecInterface;
        }
    }
}
