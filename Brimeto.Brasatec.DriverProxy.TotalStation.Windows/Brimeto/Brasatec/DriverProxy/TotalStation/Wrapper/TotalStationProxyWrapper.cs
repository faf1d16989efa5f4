/*
 * Wraps native total station objects so managed code can use them: two event payloads, two
 * calibration containers, a field calibration status observation, a collimation error and a laser
 * target. Each wrapper stores a native pointer in a HandleRef and passes it to the matching
 * NativeBindings function for every getter, setter and conversion. After each native call that may
 * fail, the code checks NativeBindings.PendingException and rethrows any stored exception in
 * managed code. An ownership flag decides whether Dispose, or the finalizer through Dispose,
 * deletes the native object or only drops the pointer. Objects returned by getters and static
 * conversions never take ownership.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IdleAnglesChangedEventProxy : global::System.IDisposable {
  /// <summary>
  /// Native address of the wrapped event, held in a HandleRef so that the wrapper stays reachable
  /// while a native call is using the pointer; Dispose sets it to zero.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True only for instances built by the public constructor, whose native object Dispose must
  /// delete. Wrappers created with false leave deletion to whoever owns the native object.
  /// </summary>
  protected bool swigCMemOwn;

  internal IdleAnglesChangedEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper becomes a zero pointer, so native functions receive a null object instead of
  /// the call failing in managed code.
  /// </summary>
  internal static HandleRef GetHandleRef(IdleAnglesChangedEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Covers instances that are never disposed. Dispose tolerates a second call, so running it again
  /// here after an explicit Dispose does nothing harmful.
  /// </summary>
  ~IdleAnglesChangedEventProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes the native object at most once. The ownership flag is cleared before the delete call,
  /// and the handle is zeroed afterwards, so repeated or concurrent calls under the lock skip both
  /// steps.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IdleAnglesChangedEventProxy(swigCPtr);
        }
        // The handle is zeroed even for non-owning wrappers, so later calls pass a null pointer
        // rather than an address the native side may already have freed.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Compares native addresses, so two separate wrappers around the same native event are equal.
  /// Objects of other types, and null, are never equal.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IdleAnglesChangedEventProxy)
      equal = (((IdleAnglesChangedEventProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    // Truncates the 64-bit address to an int in the default unchecked context. For example, handle
    // 0x1_0000_0010 (4294967312) hashes to 16. Equal handles still give equal hashes, which keeps
    // this consistent with Equals.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Builds a new native event from the native pointer behind angles and owns it (true), so
  /// disposing this wrapper deletes that event.
  /// </summary>
  public IdleAnglesChangedEventProxy(Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy angles) : this(NativeBindings.CSharp_new_IdleAnglesChangedEventProxy(Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy.getCPtr(angles)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy getAngles() {
    // The returned angles wrapper is non-owning, so disposing it does not delete the native angles
    // that this event exposes.
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy ret = new Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy(NativeBindings.CSharp_IdleAnglesChangedEventProxy_getAngles(swigCPtr), false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

/// <summary>
/// Follows the same ownership, equality and disposal rules as the angles event above, but carries
/// an observation container instead of angles.
/// </summary>
public class IdleDataChangedEventProxy : global::System.IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal IdleDataChangedEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IdleDataChangedEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IdleDataChangedEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IdleDataChangedEventProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IdleDataChangedEventProxy)
      equal = (((IdleDataChangedEventProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The container's native pointer comes from TSObservationContainerProxy.GetHandle. The native
  /// event created here is owned by this wrapper.
  /// </summary>
  public IdleDataChangedEventProxy(TSObservationContainerProxy observationContainer) : this(NativeBindings.CSharp_new_IdleDataChangedEventProxy(TSObservationContainerProxy.GetHandle(observationContainer)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public TSObservationContainerProxy getObservationContainer() {
    // Wraps the container pointer without ownership, so Dispose on the returned wrapper leaves the
    // native container alive.
    TSObservationContainerProxy ret = new TSObservationContainerProxy(NativeBindings.CSharp_IdleDataChangedEventProxy_getObservationContainer(swigCPtr), false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IFieldCalibrationAutomaticProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base class receives the pointer converted by the upcast binding, while this class keeps
  /// the unconverted pointer for its own bindings. Each call passes the pointer that matches its
  /// binding. cMemoryOwn goes only to the base constructor, and Dispose reads the inherited
  /// swigCMemOwn.
  /// </summary>
  internal IFieldCalibrationAutomaticProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IFieldCalibrationAutomaticProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IFieldCalibrationAutomaticProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IFieldCalibrationAutomaticProxy() {
    Dispose();
  }

  /// <summary>
  /// Releases this class's native pointer first, clearing the shared ownership flag before
  /// deleting, and then lets the base class release its own pointer.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IFieldCalibrationAutomaticProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      // Runs inside the lock after the flag has been cleared, so the base Dispose sees the
      // ownership already given up.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IFieldCalibrationAutomaticProxy)
      equal = (((IFieldCalibrationAutomaticProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Converts a generic calibration container into this type on the native side. When the container
  /// is not of this kind, the native function returns a zero pointer and the method returns null.
  /// </summary>
  public static IFieldCalibrationAutomaticProxy getFieldCalibrationAutomatic(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IFieldCalibrationAutomaticProxy_getFieldCalibrationAutomatic(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy.getCPtr(iObj));
    // The wrapper is non-owning: the native object still belongs to iObj's native object, and
    // disposing the result does not delete it.
    IFieldCalibrationAutomaticProxy ret = (cPtr == IntPtr.Zero) ? null : new IFieldCalibrationAutomaticProxy(cPtr, false);
    // The check comes after the wrapper is built. If a native exception is pending, the non-owning
    // wrapper is dropped and nothing native is freed.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IFieldCalibrationStatusObservationProxy : ITSObservationProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// Uses the same split as the other derived wrappers: an upcast pointer goes to
  /// ITSObservationProxy, and the unconverted pointer is kept here for the status call.
  /// </summary>
  internal IFieldCalibrationStatusObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IFieldCalibrationStatusObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IFieldCalibrationStatusObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IFieldCalibrationStatusObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IFieldCalibrationStatusObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IFieldCalibrationStatusObservationProxy)
      equal = (((IFieldCalibrationStatusObservationProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual FieldCalibrationStatusProxy getFieldCalibrationStatus() {
    int ret = NativeBindings.CSharp_IFieldCalibrationStatusObservationProxy_getFieldCalibrationStatus(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The native int is cast straight to the enum without a range check, so a value the enum does
    // not name comes back as an unnamed enum value.
    return (FieldCalibrationStatusProxy)ret;
  }

}

}
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IGreenHighPowerLaserCalibrationProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// Uses the same upcast and ownership pattern as IFieldCalibrationAutomaticProxy, over the green
  /// high power laser calibration container.
  /// </summary>
  internal IGreenHighPowerLaserCalibrationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IGreenHighPowerLaserCalibrationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IGreenHighPowerLaserCalibrationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IGreenHighPowerLaserCalibrationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IGreenHighPowerLaserCalibrationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IGreenHighPowerLaserCalibrationProxy)
      equal = (((IGreenHighPowerLaserCalibrationProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Returns null when iObj's native object is not a green high power laser calibration. Otherwise
  /// it returns a non-owning wrapper around the converted pointer.
  /// </summary>
  public static IGreenHighPowerLaserCalibrationProxy getGreenHighPowerLaserCalibration(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IGreenHighPowerLaserCalibrationProxy_getGreenHighPowerLaserCalibration(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy.getCPtr(iObj));
    IGreenHighPowerLaserCalibrationProxy ret = (cPtr == IntPtr.Zero) ? null : new IGreenHighPowerLaserCalibrationProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IGreenHighPowerLaserCollimationErrorProxy : ICollimationErrorProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base here is ICollimationErrorProxy, and the base constructor receives the pointer
  /// produced by this class's own upcast binding.
  /// </summary>
  internal IGreenHighPowerLaserCollimationErrorProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IGreenHighPowerLaserCollimationErrorProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IGreenHighPowerLaserCollimationErrorProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IGreenHighPowerLaserCollimationErrorProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IGreenHighPowerLaserCollimationErrorProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IGreenHighPowerLaserCollimationErrorProxy)
      equal = (((IGreenHighPowerLaserCollimationErrorProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Takes the broader IInstrumentErrorProxy, not ICollimationErrorProxy. A null result means the
  /// native error object is not this kind of collimation error.
  /// </summary>
  public static IGreenHighPowerLaserCollimationErrorProxy getGreenHighPowerLaserCollimationError(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IGreenHighPowerLaserCollimationErrorProxy_getGreenHighPowerLaserCollimationError(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(iObj));
    IGreenHighPowerLaserCollimationErrorProxy ret = (cPtr == IntPtr.Zero) ? null : new IGreenHighPowerLaserCollimationErrorProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

/// <summary>
/// Adds laser mode, distance and state access on top of ITargetProxy, with each call going through
/// this class's unconverted pointer.
/// </summary>
public class IGreenHighPowerLaserTargetProxy : ITargetProxy {
  private HandleRef swigCPtr;

  internal IGreenHighPowerLaserTargetProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IGreenHighPowerLaserTargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IGreenHighPowerLaserTargetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IGreenHighPowerLaserTargetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IGreenHighPowerLaserTargetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IGreenHighPowerLaserTargetProxy)
      equal = (((IGreenHighPowerLaserTargetProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void setLaserMode(GreenHighPowerLaserModeProxy laserMode) {
    // The enum is passed as its underlying int. Any enum value, named or not, reaches the native
    // side unchanged.
    NativeBindings.CSharp_IGreenHighPowerLaserTargetProxy_setLaserMode(swigCPtr, (int)laserMode);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual GreenHighPowerLaserModeProxy getLaserMode() {
    int ret = NativeBindings.CSharp_IGreenHighPowerLaserTargetProxy_getLaserMode(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (GreenHighPowerLaserModeProxy)ret;
  }

  public virtual void setDistance(double distance) {
    // The value is forwarded unchanged, and any range check the native setter makes surfaces as
    // the pending exception rethrown below.
    NativeBindings.CSharp_IGreenHighPowerLaserTargetProxy_setDistance(swigCPtr, distance);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual double getDistance() {
    double ret = NativeBindings.CSharp_IGreenHighPowerLaserTargetProxy_getDistance(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual GreenHighPowerLaserStateProxy getState() {
    // The state comes back as a native int and is cast to the enum unchecked. Unlike the mode, the
    // state has no setter here.
    int ret = NativeBindings.CSharp_IGreenHighPowerLaserTargetProxy_getState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (GreenHighPowerLaserStateProxy)ret;
  }

}

}
