/*
 * Exposes a native vector of status-light states as a read-only, enumerable sequence. Count and
 * the indexer forward to NativeBindings, each followed by the PendingException check, and each
 * element arrives as an int cast to StatusLightStateProxy. The nested enumerator walks indexes 0
 * to Count-1, reading the live Count at each step instead of keeping a snapshot.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class StatusLightStateVector : global::System.Collections.Generic.IEnumerable<StatusLightStateProxy>, global::System.Collections.IEnumerable
 {
  private global::System.Runtime.InteropServices.HandleRef swigCPtr;
  /// <summary>
  /// Set from the constructor argument; Dispose deletes the native vector only while this is true
  /// and clears it first.
  /// </summary>
  protected bool swigCMemOwn;

  internal StatusLightStateVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  internal static global::System.Runtime.InteropServices.HandleRef GetNativeHandle(StatusLightStateVector obj) {
    return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~StatusLightStateVector() {
    Dispose();
  }

  /// <summary>
  /// Locked so a finalizer and an explicit call cannot both delete. A non-owning wrapper only
  /// zeroes its handle, and a repeated call finds the handle already zero.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::TotalStationCalibration.NativeBindings.CSharp_delete_StatusLightStateVector(swigCPtr);
        }
        swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Read-only: there is no setter, and the index is passed to native code without a managed check.
  /// </summary>
  public StatusLightStateProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)GetSize();
    }
  }

  global::System.Collections.Generic.IEnumerator<StatusLightStateProxy> global::System.Collections.Generic.IEnumerable<StatusLightStateProxy>.GetEnumerator() {
    return new StatusLightStateVectorEnumerator(this);
  }

  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new StatusLightStateVectorEnumerator(this);
  }

  public StatusLightStateVectorEnumerator GetEnumerator() {
    return new StatusLightStateVectorEnumerator(this);
  }


  // Type-safe enumerator
  public sealed class StatusLightStateVectorEnumerator : global::System.Collections.IEnumerator
, global::System.Collections.Generic.IEnumerator<StatusLightStateProxy>
  {
    private StatusLightStateVector collectionRef;
    private int currentIndex;
    /// <summary>
    /// Holds the last value fetched by MoveNext; nothing here compares Count against a snapshot, so
    /// size changes do not throw.
    /// </summary>
    private object currentObject;

    public StatusLightStateVectorEnumerator(StatusLightStateVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public StatusLightStateProxy Current {
      get {
        if (currentIndex == -1)
          throw new global::System.InvalidOperationException("Enumeration not started.");
        // Compares against the live Count, so removing elements after a step can make Current
        // report the enumeration as finished.
        if (currentIndex > collectionRef.Count - 1)
          throw new global::System.InvalidOperationException("Enumeration finished.");
        return (StatusLightStateProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object global::System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      // Reads Count again on each call, so elements appended during enumeration are visited.
      bool moveOkay = (currentIndex+1 < size);
      if (moveOkay) {
        currentIndex++;
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }

    /// <summary>
    /// Unlike the configuration enumerator, Reset never throws; it only rewinds to before the first
    /// element.
    /// </summary>
    public void Reset() {
      currentIndex = -1;
      currentObject = null;
    }

    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

  public uint GetSize() {
    uint ret = global::TotalStationCalibration.NativeBindings.CSharp_StatusLightStateVector_size(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public StatusLightStateProxy getitem(int index) {
    int ret = global::TotalStationCalibration.NativeBindings.CSharp_StatusLightStateVector_getitem(swigCPtr, index);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    // The native result is an int, and this cast turns it into a StatusLightStateProxy.
    return (StatusLightStateProxy)ret;
  }

  /// <summary>
  /// Allocates an owned empty native vector; the pending check runs after the handle has been
  /// stored.
  /// </summary>
  public StatusLightStateVector() : this(global::TotalStationCalibration.NativeBindings.CSharp_new_StatusLightStateVector(), true) {
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

}

}
