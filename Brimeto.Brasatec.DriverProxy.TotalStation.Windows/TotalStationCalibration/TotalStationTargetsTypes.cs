/*
 * Wraps the driver's target proxy in typed target objects, one class per reflector or laser kind,
 * each built on TargetBase from an ITargetProxy and a TargetType. None of the classes keeps device
 * values: every property read or write fetches the matching sub-proxy through a getXxxTarget call
 * on ProxyObject and forwards to it at that moment, so results always reflect the device's current
 * setting. Enum values cross the boundary through private MappingTable subclasses: MapKeyToValue
 * turns a public enum into its proxy counterpart, and MapValueToKey turns a proxy value back.
 * Features stack by inheritance: PrismAdvancedTarget adds working mode and lock state,
 * PrismWithSizeTarget adds a size, and Prism360DegreeTarget adds a lock mode on top. Working mode
 * and lock mode setters ask the device for its supported list before writing.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace TotalStationCalibration
{
    #region Green High Power Laser classes
    /// <summary>
    /// <inheritdoc cref="IGreenHighPowerLaserTarget" />
    /// </summary>
    internal class GreenHighPowerLaserTarget : TargetBase, IGreenHighPowerLaserTarget
    {
        #region Constructor

        /// <summary>
        /// Passes both arguments to TargetBase unchanged and adds no fields, so every property
        /// below reads through the proxy live.
        /// </summary>
        protected internal GreenHighPowerLaserTarget(ITargetProxy proxyObject, TargetType targetType)
        : base(proxyObject, targetType)
        {
        }

        #endregion

        #region Methods 

        /// <summary>
        /// Declares no pairs of its own in this class body, unlike the state map below which fills
        /// its table explicitly through Fill.
        /// </summary>
        private class GreenHighPowerLaserModeMap : MappingTable<GreenHighPowerLaserModeMap, GreenHighPowerLaserMode, GreenHighPowerLaserModeProxy> { }

        /// <summary>
        /// Gets or sets the LaserMode property.
        /// </summary>
        public GreenHighPowerLaserMode LaserMode
        {
            get
            {
                // Fetches the laser sub-proxy on each read and translates its proxy mode back into
                // the public enum.
                return GreenHighPowerLaserModeMap.Map.MapValueToKey(ProxyObject.getGreenHighPowerLaserTarget().getLaserMode());
            }
            set
            {
                // Translates the public mode into its proxy value before sending it, so callers
                // never handle proxy enum types.
                ProxyObject.getGreenHighPowerLaserTarget().setLaserMode(GreenHighPowerLaserModeMap.Map.MapKeyToValue(value));
            }
        }

        public double Distance
        {
            get
            {
                // The distance is a raw double passed through in both directions with no mapping
                // or range check in this class.
                return ProxyObject.getGreenHighPowerLaserTarget().getDistance();
            }
            set
            {
                ProxyObject.getGreenHighPowerLaserTarget().setDistance(value);
            }
        }

        /// <summary>
        /// Pairs each public laser state with its proxy constant one to one, so the getter below
        /// can translate any of these four device states.
        /// </summary>
        private class GreenHighPowerLaserStateMap : MappingTable<GreenHighPowerLaserStateMap, GreenHighPowerLaserState, GreenHighPowerLaserStateProxy>
        {
            protected override void Fill ()
            {
                // The order of the Add calls carries no meaning; each call registers one key and
                // value pair.
                Add(GreenHighPowerLaserState.Ok, GreenHighPowerLaserStateProxy.GPLS_Ok);
                Add(GreenHighPowerLaserState.Service, GreenHighPowerLaserStateProxy.GPLS_Service);
                Add(GreenHighPowerLaserState.OverheatShutdown, GreenHighPowerLaserStateProxy.GPLS_OverheatShutdown);
                Add(GreenHighPowerLaserState.Overheat, GreenHighPowerLaserStateProxy.GPLS_Overheat);
            }
        }

        public GreenHighPowerLaserState State
        {
            get
            {
                // State is only ever read from the device here; nothing in this class sends a
                // state value to the proxy.
                return GreenHighPowerLaserStateMap.Map.MapValueToKey(ProxyObject.getGreenHighPowerLaserTarget().getState());
            }
            private set { }
        }
        #endregion
    }
    #endregion

    #region Imitation classes
    /// <summary>
    /// <inheritdoc cref="IImitationTarget" />
    /// </summary>
    internal class ImitationTarget : TargetBase, IImitationTarget
    {
        #region Constructor

        /// <summary>
        /// Adds no members beyond TargetBase; the proxy and target type passed in fully describe
        /// this target.
        /// </summary>
        public ImitationTarget(ITargetProxy proxyObject, TargetType targetType)
        : base(proxyObject, targetType)
        {
        }

        #endregion
    }
    #endregion

    #region Instrument classes
    /// <summary>
    /// <inheritdoc cref="IInstrumentTarget" />
    /// </summary>
    internal class InstrumentPrismTarget : PrismAdvancedTarget, IInstrumentTarget
    {
        #region Constructor

        /// <summary>
        /// Inherits working mode, its validation and lock state from PrismAdvancedTarget without
        /// changing them.
        /// </summary>
        public InstrumentPrismTarget(ITargetProxy proxyObject, TargetType targetType)
        : base(proxyObject, targetType)
        {
        }

        #endregion
    }

    #endregion

    #region Laser pointer classes
    /// <summary>
    /// <inheritdoc cref="ILaserPointerAdvancedTarget" />
    /// </summary>
    internal class LaserPointerAdvancedTarget : DirectReflexTarget, ILaserPointerAdvancedTarget
    {
        #region Constructor

        /// <summary>
        /// Builds on DirectReflexTarget and adds only the operation mode property below.
        /// </summary>
        protected internal LaserPointerAdvancedTarget(ITargetProxy proxyObject, TargetType targetType)
        : base(proxyObject, targetType)
        {
        }

        #endregion

        #region Properties

        /// <summary>
        /// Gets or sets the OperationMode property.
        /// </summary>
        public LaserPointerOperationMode OperationMode
        {
            get
            {
                // Reads the advanced operation mode from the laser pointer sub-proxy and maps it
                // back through the four-entry table below.
                return LaserPointerOperationModeMap.Map.MapValueToKey(ProxyObject.getLaserPointerAdvancedTarget().getLaserPointerAdvancedOperationMode());
            }
            set
            {
                // Maps the chosen mode to its LPOM_ constant before writing; unlike working mode,
                // the value is not checked against a supported list first.
                ProxyObject.getLaserPointerAdvancedTarget().setLaserPointerAdvancedOperationMode(LaserPointerOperationModeMap.Map.MapKeyToValue(value));
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Returns a freshly fetched sub-proxy on every access rather than caching one.
        /// </summary>
        private ILaserPointerAdvancedTargetProxy LaserPointerAdvancedTargetProxy
        {
            get
            {
                return ProxyObject.getLaserPointerAdvancedTarget();
            }
        }

        /// <summary>
        /// Maps the four pointer modes, from Off to ExtendedRangeFlashing, to their LPOM_ proxy
        /// constants.
        /// </summary>
        private class LaserPointerOperationModeMap : MappingTable<LaserPointerOperationModeMap, LaserPointerOperationMode, LaserPointerOperationModeProxy>
        {
            protected override void Fill ()
            {
                Add(LaserPointerOperationMode.Off, LaserPointerOperationModeProxy.LPOM_Off);
                Add(LaserPointerOperationMode.LowLight, LaserPointerOperationModeProxy.LPOM_LowLight);
                Add(LaserPointerOperationMode.Standard, LaserPointerOperationModeProxy.LPOM_Standard);
                Add(LaserPointerOperationMode.ExtendedRangeFlashing, LaserPointerOperationModeProxy.LPOM_ExtendedRangeFlashing);
            }
        }
        #endregion
    }

    #endregion

    #region Prism advanced class
    /// <summary>
    /// <inheritdoc cref="IPrismAdvancedTarget" />
    /// </summary>
    internal class PrismAdvancedTarget : TargetBase, IPrismAdvancedTarget
    {
        #region Constructor

        /// <summary>
        /// Base for the ID, size and instrument prism classes, which all inherit working mode
        /// handling and State from here.
        /// </summary>
        protected internal PrismAdvancedTarget(ITargetProxy proxyObject, TargetType targetType)
        : base(proxyObject, targetType)
        {
        }

        #endregion

        #region Methods

        /// <summary>
        /// Does the same mapping as the public ListSupportedWorkingModes but takes the proxy as an
        /// argument, so it needs no instance.
        /// </summary>
        private static IEnumerable<WorkingMode> ListSupportedWorkingModes(ITargetProxy proxyObject)
        {
            return proxyObject.getPrismAdvancedTarget().listSupportedWorkingModes().Select(supportedWorkingMode => WorkingModeMap.Map.MapValueToKey(supportedWorkingMode));
        }

        /// <summary>
        /// Gets or sets the WorkingMode property.
        /// </summary>
        public WorkingMode WorkingMode
        {
            get
            {
                return WorkingModeMap.Map.MapValueToKey(ProxyObject.getPrismAdvancedTarget().getWorkingMode());
            }
            set
            {
                // Validates before writing. For example, if the device lists a single supported
                // mode and the caller sets a different one, IsSupported returns false, an
                // ArgumentException naming "value" is thrown, and setWorkingMode is never called.
                if (!IsSupported(value)) throw new ArgumentException(@"Value is not in list of supported working modes.", "value");

                ProxyObject.getPrismAdvancedTarget().setWorkingMode(WorkingModeMap.Map.MapKeyToValue(value));
            }
        }

        public IEnumerable<WorkingMode> ListSupportedWorkingModes()
        {
            // The proxy list is fetched when this method runs, but Select is deferred, so each
            // proxy value is mapped only when the result is enumerated.
            return ProxyObject.getPrismAdvancedTarget().listSupportedWorkingModes().Select(supportedWorkingMode => WorkingModeMap.Map.MapValueToKey(supportedWorkingMode));
        }

        /// <summary>
        /// Checks whether the prism supports a working mode.
        /// </summary>
        /// <param name="workingMode">WorkingMode to check for its supportance.</param>
        /// <returns>
        /// True if the prism supports the passed working mode otherwise false.
        /// </returns>
        public bool IsSupported(WorkingMode workingMode)
        {
            // Each call queries the device list anew; Contains stops enumerating at the first
            // match.
            return ListSupportedWorkingModes().Contains(workingMode);
        }

        /// <summary>
        /// Declares no explicit pairs here; both the getter and the supported-mode list rely on
        /// this one table for translation.
        /// </summary>
        private class WorkingModeMap : MappingTable<WorkingModeMap, WorkingMode, WorkingModeProxy> { }

        /// <summary>
        /// Maps the two lock states, Locked and Unlocked, to their TS_ proxy constants for the
        /// read-only State property.
        /// </summary>
        private class TargetStateMap : MappingTable<TargetStateMap, TargetState, TargetStateProxy>
        {
            protected override void Fill ()
            {
                Add(TargetState.Locked, TargetStateProxy.TS_Locked);
                Add(TargetState.Unlocked, TargetStateProxy.TS_Unlocked);
            }
        }

        /// <summary>
        /// Gets the State property.
        /// </summary>
        public TargetState State
        {
            get
            {
                // Read-only: this getter queries the prism sub-proxy each time it is called, and
                // there is no setter.
                return TargetStateMap.Map.MapValueToKey(ProxyObject.getPrismAdvancedTarget().getState());
            }
        }
        #endregion
    }
    #endregion

    #region Prism class
    /// <summary>
    /// <inheritdoc cref="IPrismTarget" />
    /// </summary>
    internal class PrismTarget : TargetBase, IPrismTarget
    {
        #region Constructor

        /// <summary>
        /// Plain prism with no extra properties; the finelock and long range classes derive from it
        /// and add none either.
        /// </summary>
        protected internal PrismTarget(ITargetProxy proxyObject, TargetType targetType)
            : base(proxyObject, targetType)
        {
        }
        #endregion
    }
    #endregion

    #region Prism360 degree target
    /// <summary>
    /// <inheritdoc cref="IPrism360DegreeTarget" />
    /// </summary>
    internal class Prism360DegreeTarget : PrismWithSizeTarget, IPrism360DegreeTarget
    {
        #region Constructor

        /// <summary>
        /// Inherits size, working mode and State through PrismWithSizeTarget and adds the target
        /// lock mode.
        /// </summary>
        protected internal Prism360DegreeTarget(ITargetProxy proxyObject, TargetType targetType)
        : base(proxyObject, targetType)
        {
        }
        #endregion

        #region Methods

        /// <summary>
        /// Only two lock modes are mapped, Active and ShortRangeOptimization.
        /// </summary>
        private class Prism360DegreeTargetLockModeMap : MappingTable<Prism360DegreeTargetLockModeMap, Prism360DegreeTargetLockMode, Prism360DegreeTargetLockModeProxy>
        {
            protected override void Fill ()
            {
                Add(Prism360DegreeTargetLockMode.Active, Prism360DegreeTargetLockModeProxy.PTLM_Active);
                Add(Prism360DegreeTargetLockMode.ShortRangeOptimization, Prism360DegreeTargetLockModeProxy.PTLM_ShortRangeOptimization);
            }
        }

        /// <summary>
        /// Gets or sets the TargetLockMode property.
        /// </summary>
        public Prism360DegreeTargetLockMode TargetLockMode
        {
            get
            {
                return Prism360DegreeTargetLockModeMap.Map.MapValueToKey(ProxyObject.getPrism360DegreeTarget().getTargetLockMode());
            }
            set
            {
                // Example: if the device reports only PTLM_Active, the supported list maps to
                // Active alone, so setting ShortRangeOptimization fails this check and throws
                // before setTargetLockMode is called.
                if (!IsSupportedTargetLockMode(value)) throw new ArgumentException(@"Value is not in list of supported target lock modes.", "value");

                ProxyObject.getPrism360DegreeTarget().setTargetLockMode(Prism360DegreeTargetLockModeMap.Map.MapKeyToValue(value));
            }
        }

        /// <summary>
        /// Lists all supported target lock modes of the 360° prism.
        /// </summary>
        /// <returns>All supported target lock modes.</returns>
        public IEnumerable<Prism360DegreeTargetLockMode> ListSupportedTargetLockModes()
        {
            // Queries the 360° sub-proxy when called and maps each entry lazily during
            // enumeration, in the order the device returns them.
            return ProxyObject.getPrism360DegreeTarget().listSupportedTargetLockModes().Select(supportedTargetLockMode => Prism360DegreeTargetLockModeMap.Map.MapValueToKey(supportedTargetLockMode));
        }

        /// <summary>
        /// Checks whether the prism supports a target lock mode.
        /// </summary>
        /// <param name="targetLockMode">TargetLockMode to check for its supportance.</param>
        /// <returns>
        /// True if the prism supports the passed target lock mode otherwise false.
        /// </returns>
        public bool IsSupportedTargetLockMode(Prism360DegreeTargetLockMode targetLockMode)
        {
            // Each check triggers a new device query through ListSupportedTargetLockModes, so the
            // answer follows the device's current list.
            return ListSupportedTargetLockModes().Contains(targetLockMode);
        }

        #endregion
    }
    #endregion

    #region Prism finelock LR target
    /// <summary>
    /// <inheritdoc cref="IPrismFinelockLongRangeTarget" />
    /// </summary>
    internal class PrismFinelockLongRangeTarget : PrismTarget, IPrismFinelockLongRangeTarget
    {
        #region Constructor

        /// <summary>
        /// Adds nothing to PrismTarget; the class exists to expose the
        /// IPrismFinelockLongRangeTarget interface.
        /// </summary>
        protected internal PrismFinelockLongRangeTarget(ITargetProxy proxyObject, TargetType targetType)
        : base(proxyObject, targetType)
        {
        }
        #endregion
    }
    #endregion

    #region Finelock prism
    /// <summary>
    /// <inheritdoc cref="IPrismFinelockTarget" />
    /// </summary>
    internal class PrismFinelockTarget : PrismTarget, IPrismFinelockTarget
    {
        #region Constructor

        /// <summary>
        /// Adds nothing to PrismTarget; only the implemented interface differs.
        /// </summary>
        protected internal PrismFinelockTarget(ITargetProxy proxyObject, TargetType targetType)
        : base(proxyObject, targetType)
        {
        }
        #endregion
    }
    #endregion

    #region Prism ID target class
    /// <summary>
    /// <inheritdoc cref="IPrismIdTarget" />
    /// </summary>
    internal class PrismIdTarget : PrismAdvancedTarget, IPrismIdTarget
    {
        #region Constructor

        /// <summary>
        /// Combines PrismAdvancedTarget behaviour with a numeric target ID.
        /// </summary>
        protected internal PrismIdTarget(ITargetProxy proxyObject, TargetType targetType)
        : base(proxyObject, targetType)
        {
        }
        #endregion

        #region Properties

        /// <summary>
        /// Gets or sets the ID of the target.
        /// </summary>
        public int TargetId
        {
            get
            {
                // The ID is a plain int read straight from the ID sub-proxy, with no mapping.
                return ProxyObject.getPrismIdTarget().getTargetId();
            }
            set
            {
                // The value is forwarded as is; nothing here compares it with
                // ListSupportedTargetIds.
                ProxyObject.getPrismIdTarget().setTargetId(value);
            }
        }

        /// <summary>
        /// Lists all supported target IDs.
        /// </summary>
        /// <returns>All supported target IDs.</returns>
        public IEnumerable<int> ListSupportedTargetIds()
        {
            // ToList copies the proxy's IDs at call time, so the returned sequence is a snapshot
            // and is not re-read from the device on later enumeration.
            return ProxyObject.getPrismIdTarget().listSupportedTargetIds().ToList();
        }
        #endregion
    }
    #endregion

    #region Prism long range Target class
    /// <summary>
    /// <inheritdoc cref="IPrismLongRangeTarget" />
    /// </summary>
    internal class PrismLongRangeTarget : PrismTarget, IPrismLongRangeTarget
    {
        #region Constructor

        /// <summary>
        /// Adds nothing to PrismTarget beyond the IPrismLongRangeTarget interface.
        /// </summary>
        protected internal PrismLongRangeTarget(ITargetProxy proxyObject, TargetType targetType)
        : base(proxyObject, targetType)
        {
        }
        #endregion
    }
    #endregion

    #region Prism with size class

    #region Prism with size target
    /// <summary>
    /// <inheritdoc cref="IPrismWithSizeTarget" />
    /// </summary>
    internal class PrismWithSizeTarget : PrismAdvancedTarget, IPrismWithSizeTarget
    {
        #region Constructor

        /// <summary>
        /// Shared base of the 360° prism and the foil sticker, adding TargetSize to the advanced
        /// prism features.
        /// </summary>
        protected internal PrismWithSizeTarget(ITargetProxy proxyObject, TargetType targetType)
        : base(proxyObject, targetType)
        {
        }
        #endregion

        #region Properties

        /// <summary>
        /// Gets or sets the TargetSize of the target.
        /// </summary>
        public double TargetSize
        {
            get
            {
                // The size is passed through as a double in both directions through the size
                // sub-proxy, with no conversion or check here.
                return ProxyObject.getPrismWithSizeTarget().getTargetSize();
            }
            set
            {
                ProxyObject.getPrismWithSizeTarget().setTargetSize(value);
            }
        }
        #endregion
    }
    #endregion

    #region Reflective foil disc sticker target class
    /// <summary>
    /// <inheritdoc cref="IReflectiveFoilStickerTarget" />
    /// </summary>
    internal class ReflectiveFoilStickerTarget : PrismWithSizeTarget, IReflectiveFoilStickerTarget
    {
        #region Constructor

        /// <summary>
        /// Adds nothing to PrismWithSizeTarget; the sticker uses the inherited size and working
        /// mode properties.
        /// </summary>
        protected internal ReflectiveFoilStickerTarget(ITargetProxy proxyObject, TargetType targetType)
        : base(proxyObject, targetType)
        {
        }
        #endregion
    }
    #endregion

    #endregion
}
