namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

/**
 * This is a proxy class used to replicate a typed vector of the type LogParameterPtrType
 */
public class LogParameterTypeVector : global::System.Collections.Generic.IEnumerable<LogParameterTypeProxy>
 {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal LogParameterTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(LogParameterTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~LogParameterTypeVector() {
    // The finalizer runs the same Dispose path, so an owned native vector is still deleted if the
    // caller never disposes it.
    Dispose();
  }

  /**
   * The Dispose function of the LogParameterTypeVector proxy class
   */
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // The flag is cleared before the native delete, so a second Dispose, or the finalizer
          // running after an explicit Dispose, can never delete the same native vector twice.
          NativeBindings.delete_LogParameterTypeVector(swigCPtr);
        }
        // The handle is zeroed even when this wrapper does not own the native vector, so later
        // calls pass a null handle rather than one the owner may already have freed.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Finalization is suppressed here, inside the lock, so an explicit Dispose also stops the
      // finalizer from calling Dispose a second time.
      global::System.GC.SuppressFinalize(this);
    }
  }

  /**
   * This function returns the number of elements contained in this proxy vector
   */
  public uint size() {
    uint ret = NativeBindings.LogParameterTypeVector_size(swigCPtr);
    // Every native call is followed by this check: an error raised on the native side is stored,
    // and it is rethrown here on the calling thread.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /**
   * This function returns the element of type LogParameterTypeProxy contained in this proxy vector at the specified index
   */
  public LogParameterTypeProxy getitem(int index) {
    // The native call returns an integer, and the cast turns it into the enum without checking
    // that the value is a defined member.
    LogParameterTypeProxy ret = (LogParameterTypeProxy)NativeBindings.LogParameterTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /**
   * This is a proxy class that allows LogParameterTypeProxy contained in this LogParameterTypeVector proxy class to be enumerated like other C# generic interfaces
   */
  public sealed class LogParameterTypeVectorEnumerator : global::System.Collections.Generic.IEnumerator<LogParameterTypeProxy> {
    private LogParameterTypeVector vector;
    private int currentIndex;
    private object currentObject;

    /**
    * Constructor for this LogParameterTypeVectorEnumerator proxy class
    */
    public LogParameterTypeVectorEnumerator(LogParameterTypeVector collection)
      {
        vector = collection;
        currentIndex = -1;
        currentObject = null;
      }

    /**
    * Returns the current LogParameterTypeProxy object contained in this LogParameterTypeVectorEnumerator proxy class
    */
    public LogParameterTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // Count is read from the native side on every access, so if the vector shrinks during
        // enumeration, Current reports the enumeration as finished instead of returning a stale
        // element.
        if (currentIndex > vector.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (LogParameterTypeProxy)currentObject;
        }
      }

    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    /**
    * The MoveNext function of the LogParameterTypeVectorEnumerator proxy class
    */
    public bool MoveNext() {
      // The size is read again on each step rather than cached, so elements added during
      // enumeration are still visited. On an empty vector the first call returns false and the
      // index stays at -1.
      int size = vector.Count;
      bool moveOkay = currentIndex+1 < size;
      if (moveOkay) {
        currentIndex++;
        // Each element is fetched with one native call when the enumerator moves, and Current then
        // returns that stored value.
        currentObject = vector[currentIndex];
      }
      return moveOkay;
    }

    /**
    * The Reset function of the LogParameterTypeVectorEnumerator proxy class
    */
    public void Reset() {
      currentIndex = -1;
      currentObject = null;
    }

    /**
    * The Dispose function of the LogParameterTypeVectorEnumerator proxy class
    */
    public void Dispose() {
      // Disposing the enumerator only resets its position and leaves the vector untouched, so the
      // vector stays usable afterwards.
      currentIndex = -1;
      currentObject = null;
    }
  }

  /**
   * The indexer of the LogParameterTypeVector proxy enumerator
   */
  public LogParameterTypeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  /**
   * Defines the number of elements this LogParameterTypeVector proxy enumerates
   */
  public int Count {
    get {
      // The native size is unsigned; a size above int.MaxValue would wrap to a negative Count in
      // this unchecked cast.
      return (int)size();
    }
  }

  /**
   * A generic method defined so clients can enumerate the contents of a LogParameterTypeVector proxy class
   */
  global::System.Collections.Generic.IEnumerator<LogParameterTypeProxy> global::System.Collections.Generic.IEnumerable<LogParameterTypeProxy>.GetEnumerator() {
    return new LogParameterTypeVectorEnumerator(this);
  }

  /**
   * A non-generic method defined so clients can enumerate the contents of a LogParameterTypeVector
   */
  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new LogParameterTypeVectorEnumerator(this);
  }

  /**
   * A Getenumerator method defined so clients can enumerate the contents of a LogParameterTypeVector
   */
  public LogParameterTypeVectorEnumerator GetEnumerator() {
    return new LogParameterTypeVectorEnumerator(this);
  }

  /**
   * The empty constructor of the LogParameterTypeVector proxy class
   */
  public LogParameterTypeVector() : this(NativeBindings.new_LogParameterTypeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

/**
 * This is a proxy class used for allowing the C# client to call native code functions of the LogSettingsProxy API
 */
public class LogSettingsProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal LogSettingsProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(LogSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~LogSettingsProxy() {
    Dispose();
  }

  /**
   * The Dispose function of the LogSettingsProxy proxy class
   */
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // The flag is cleared first so that repeated Dispose calls, or the finalizer after an
          // explicit Dispose, never delete the native settings twice.
          NativeBindings.delete_LogSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /**
   * Overriding the equals function of the base class
   */
  public override bool Equals(object obj) {
    LogSettingsProxy other = obj as LogSettingsProxy;
    if (other == null)
       return false;
    // Equality is identity of the native object: two wrappers are equal only when they hold the
    // same native pointer. Two disposed wrappers both hold zero, so they compare equal.
    return swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64();
  }

  /**
   * Overriding the GetHashCode function of the base class
   */
  public override int GetHashCode() {
    // On a 64-bit process the upper 32 bits of the pointer are dropped. Distinct objects can
    // therefore share a hash code, but Equals still tells them apart.
    return (int)swigCPtr.Handle.ToInt64();
  }

  /**
   * This function returns the SurveyLogSessionTypeProxy contained in this proxy object
   */
  public SurveyLogSessionTypeProxy getLogSessionType() {
    SurveyLogSessionTypeProxy ret = (SurveyLogSessionTypeProxy)NativeBindings.LogSettingsProxy_getLogSessionType(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /**
   * This function sets the SurveyLogSessionTypeProxy used by the proxy object
   */
  public void setLogSessionType(SurveyLogSessionTypeProxy logSessionType) {
    NativeBindings.LogSettingsProxy_setLogSessionType(swigCPtr, (int)logSessionType);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /**
   * This function creates a LogSettingsProxy proxy object containing the SurveyLogSessionTypeProxy that is specified
   */
  public LogSettingsProxy(SurveyLogSessionTypeProxy logSessionType) : this(NativeBindings.new_LogSettingsProxy((int)logSessionType), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /**
   * This function gets the LogParameterProxy in this proxy object for the specified LogParameterTypeProxy
   */
  public ILogParameterProxy getLogParameter(LogParameterTypeProxy logParameterType) {
    IntPtr cPtr = NativeBindings.LogSettingsProxy_getLogParameter(swigCPtr, (int)logParameterType);
    // The wrapper is created without ownership, so disposing it never deletes the native
    // parameter. A zero pointer, when no parameter of that type is present, comes back as null.
    ILogParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogParameterProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /**
   * This function returns true if this proxy object has the specified LogParameterTypeProxy
   */
  public bool hasLogParameter(LogParameterTypeProxy logParameterType) {
    bool ret = NativeBindings.LogSettingsProxy_hasLogParameter(swigCPtr, (int)logParameterType);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /**
   * This function adds the specified LogParameterProxy to this proxy object
   */
  public void add(ILogParameterProxy logParameter) {
    // A null parameter is passed through ToHandle and reaches the native call as a handle; no
    // managed null check happens first.
    NativeBindings.LogSettingsProxy_add(swigCPtr, ILogParameterProxy.ToHandle(logParameter));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

/**
 * This is a proxy class used for allowing the C# client to call native code functions of the MountPointListProxy API
 */
public class MountPointListProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal MountPointListProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(MountPointListProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~MountPointListProxy() {
    Dispose();
  }

  /**
   * The Dispose function of the MountPointListProxy proxy class
   */
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // The flag is cleared before the delete, so a repeated Dispose can never free the native
          // list twice.
          NativeBindings.delete_MountPointListProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /**
   * Overriding the equals function of the base class
   */
  public override bool Equals(object obj) {
    MountPointListProxy other = obj as MountPointListProxy;
    if (other == null)
       return false;
    // Equality compares native pointers only, so a copy made with the copy constructor is never
    // equal to its source.
    return swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64();
  }

  /**
   * Overriding the GetHashCode function of the base class
   */
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /**
   * This constructor creates a MountPointListProxy from a list of strings of mount points within the server that can be connected to
   */
  public MountPointListProxy(StringVectorGNSS mountPointList) : this(NativeBindings.new_MountPointListProxy(StringVectorGNSS.GetHandleRef(mountPointList)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /**
   * This is the empty constructor for the MountPointListProxy proxy class.
   */
  public MountPointListProxy() : this(NativeBindings.new_MountPointListProxy__SWIG_1(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /**
   * This is a copy constructor for the MountPointListProxy proxy class.
   */
  public MountPointListProxy(MountPointListProxy copyMe) : this(NativeBindings.new_MountPointListProxy__SWIG_2(MountPointListProxy.GetCPtr(copyMe)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /**
   * This returns a copy of the list of strings that becomes this mount point list.
   */
  public StringVectorGNSS getList() {
    // The returned vector is wrapped without ownership. Disposing it never deletes the native list
    // it points to.
    StringVectorGNSS ret = new StringVectorGNSS(NativeBindings.MountPointListProxy_getList(swigCPtr), false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

/**
 * This is a proxy class used to replicate a typed vector of the type NmeaDevicePortPtrType
 */
public class NmeaDevicePortVector : global::System.Collections.Generic.IEnumerable<NmeaDevicePortProxy>
 {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal NmeaDevicePortVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(NmeaDevicePortVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~NmeaDevicePortVector() {
    Dispose();
  }

  /**
   * The Dispose function of the NmeaDevicePortVector proxy class
   */
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // The flag is cleared before the delete, so the native port vector is freed at most
          // once.
          NativeBindings.delete_NmeaDevicePortVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /**
   * This function returns the number of elements contained in this proxy vector
   */
  public uint size() {
    uint ret = NativeBindings.NmeaDevicePortVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /**
   * This function returns the element of type NmeaDevicePortProxy contained in this proxy vector at the specified index
   */
  public NmeaDevicePortProxy getitem(int index) {
    NmeaDevicePortProxy ret = (NmeaDevicePortProxy)NativeBindings.NmeaDevicePortVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /**
   * This is a proxy class that allows NmeaDevicePortProxy contained in this NmeaDevicePortVector proxy class to be enumerated like other C# generic interfaces
   */
  public sealed class NmeaDevicePortVectorEnumerator : global::System.Collections.Generic.IEnumerator<NmeaDevicePortProxy> {
    private NmeaDevicePortVector vector;
    private int currentIndex;
    private object currentObject;

    /**
    * Constructor for this NmeaDevicePortVectorEnumerator proxy class
    */
    public NmeaDevicePortVectorEnumerator(NmeaDevicePortVector collection)
      {
        vector = collection;
        currentIndex = -1;
        currentObject = null;
      }

    /**
    * Returns the current NmeaDevicePortProxy object contained in this NmeaDevicePortVectorEnumerator proxy class
    */
    public NmeaDevicePortProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // Count is queried natively each time, so Current reports the enumeration as finished if
        // the vector shrank after the last move.
        if (currentIndex > vector.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (NmeaDevicePortProxy)currentObject;
        }
      }

    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    /**
    * The MoveNext function of the NmeaDevicePortVectorEnumerator proxy class
    */
    public bool MoveNext() {
      // The size is not cached, so each step makes a native call and sees any change in length. An
      // empty vector yields false on the first call.
      int size = vector.Count;
      bool moveOkay = currentIndex+1 < size;
      if (moveOkay) {
        currentIndex++;
        currentObject = vector[currentIndex];
      }
      return moveOkay;
    }

    /**
    * The Reset function of the NmeaDevicePortVectorEnumerator proxy class
    */
    public void Reset() {
      currentIndex = -1;
      currentObject = null;
    }

    /**
    * The Dispose function of the NmeaDevicePortVectorEnumerator proxy class
    */
    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }

  /**
   * The indexer of the NmeaDevicePortVector proxy enumerator
   */
  public NmeaDevicePortProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  /**
   * Defines the number of elements this NmeaDevicePortVector proxy enumerates
   */
  public int Count {
    get {
      return (int)size();
    }
  }

  /**
   * A generic method defined so clients can enumerate the contents of a NmeaDevicePortVector proxy class
   */
  global::System.Collections.Generic.IEnumerator<NmeaDevicePortProxy> global::System.Collections.Generic.IEnumerable<NmeaDevicePortProxy>.GetEnumerator() {
    return new NmeaDevicePortVectorEnumerator(this);
  }

  /**
   * A non-generic method defined so clients can enumerate the contents of a NmeaDevicePortVector
   */
  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new NmeaDevicePortVectorEnumerator(this);
  }

  /**
   * A Getenumerator method defined so clients can enumerate the contents of a NmeaDevicePortVector
   */
  public NmeaDevicePortVectorEnumerator GetEnumerator() {
    return new NmeaDevicePortVectorEnumerator(this);
  }

  /**
   * The empty constructor of the NmeaDevicePortVector proxy class
   */
  public NmeaDevicePortVector() : this(NativeBindings.new_NmeaDevicePortVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

/**
 * This is a proxy class used for allowing the C# client to call native code functions of the NmeaOutputProxy API
 */
public class NmeaOutputProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal NmeaOutputProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(NmeaOutputProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~NmeaOutputProxy() {
    Dispose();
  }

  /**
   * The Dispose function of the NmeaOutputProxy proxy class
   */
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // The flag is cleared before the delete, so the native output is freed at most once,
          // even when the finalizer runs after an explicit Dispose.
          NativeBindings.delete_NmeaOutputProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /**
   * Overriding the equals function of the base class
   */
  public override bool Equals(object obj) {
    NmeaOutputProxy other = obj as NmeaOutputProxy;
    if (other == null)
       return false;
    return swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64();
  }

  /**
   * Overriding the GetHashCode function of the base class
   */
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /**
   * This function returns a NmeaOutputProxy object that is constructed from a string
   */
  public NmeaOutputProxy(string nmeaOutputString) : this(NativeBindings.new_NmeaOutputProxy(nmeaOutputString), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /**
   * This function returns the output string from this proxy object
   */
  public string getOutput() {
    // Each call marshals a fresh managed string from the native output.
    string ret = NativeBindings.NmeaOutputProxy_getOutput(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

/**
 * This is a proxy class used for allowing the C# client to call native code functions of the PositioningObservationUpdateProxy API
 */
public class PositioningObservationUpdateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal PositioningObservationUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(PositioningObservationUpdateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~PositioningObservationUpdateProxy() {
    Dispose();
  }

  /**
   * The Dispose function of the PositioningObservationUpdateProxy proxy class
   */
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // The flag is cleared before the delete, so repeated Dispose calls never free the native
          // update twice.
          NativeBindings.delete_PositioningObservationUpdateProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /**
   * Overriding the equals function of the base class
   */
  public override bool Equals(object obj) {
    PositioningObservationUpdateProxy other = obj as PositioningObservationUpdateProxy;
    if (other == null)
       return false;
    return swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64();
  }

  /**
   * Overriding the GetHashCode function of the base class
   */
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /**
   * This function returns a PositioningObservationUpdateProxy object that is constructed from a GNSSObservationContainerProxy
   */
  public PositioningObservationUpdateProxy(GNSSObservationContainerProxy observations) : this(NativeBindings.new_PositioningObservationUpdateProxy(GNSSObservationContainerProxy.GetCPtr(observations)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /**
   * This function returns the GNSSObservationContainerProxy from this proxy object
   */
  public GNSSObservationContainerProxy getObservations() {
    // The container is wrapped without ownership. Disposing it only clears its handle and never
    // deletes the native observations.
    GNSSObservationContainerProxy ret = new GNSSObservationContainerProxy(NativeBindings.PositioningObservationUpdateProxy_getObservations(swigCPtr), false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}
}
