/*
 * Exposes a native vector of display element types as a read-only managed collection with an
 * indexer, a Count and foreach support. Size and element reads go through NativeBindings using the
 * stored handle, and each call is followed by a check that rethrows any exception the native side
 * left pending. Enumeration works by index through the wrapper, so each MoveNext costs one native
 * size call and one native element call.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using TotalStationCalibration;
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
public class DisplayElementTypeVector : IEnumerable<DisplayElementTypeProxy> {
  private HandleRef swigCPtr;
  /// <summary>
  /// Decides whether Dispose deletes the native vector; false means the pointer belongs to some
  /// other owner and is only borrowed here.
  /// </summary>
  protected bool swigCMemOwn;
  internal DisplayElementTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    // Passing this into HandleRef keeps the wrapper reachable for the length of each native call
    // that uses the handle.
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Returns a zero handle for null, letting callers pass an absent vector to native code as a null
  /// pointer.
  /// </summary>
  internal static HandleRef GetCPtr(DisplayElementTypeVector obj) {
    return obj == null ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~DisplayElementTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    // The lock serializes concurrent Dispose calls; ownership is cleared before the delete so the
    // native object is deleted at most once, and the zeroed handle makes later calls do nothing
    // natively.
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_DisplayElementTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public DisplayElementTypeProxy this[int index]
  {
    get {
      return getitem(index);
    }
  }

  public int Count
  {
    get {
      // The native size is unsigned and is cast to int for the IEnumerable-style Count.
      return (int) size();
    }
  }

  IEnumerator<DisplayElementTypeProxy> IEnumerable<DisplayElementTypeProxy>.GetEnumerator() {
    return new DisplayElementTypeVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new DisplayElementTypeVectorEnumerator(this);
  }

  public DisplayElementTypeVectorEnumerator GetEnumerator() {
    return new DisplayElementTypeVectorEnumerator(this);
  }

  public uint size() {
    uint ret = NativeBindings.CSharp_DisplayElementTypeVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) {
      throw NativeBindings.PendingException.TakePendingException();
    }

    return ret;
  }

  /// <summary>
  /// The element arrives from native code as an int and is cast to DisplayElementTypeProxy only
  /// after the pending-exception check has passed.
  /// </summary>
  public DisplayElementTypeProxy getitem(int index) {
    int ret = NativeBindings.CSharp_DisplayElementTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) {
      throw NativeBindings.PendingException.TakePendingException();
    }

    return (DisplayElementTypeProxy) ret;
  }

  /// <summary>
  /// Creates a new native vector that this wrapper owns, so its native memory is freed on Dispose
  /// or finalization.
  /// </summary>
  public DisplayElementTypeVector() : this(NativeBindings.CSharp_new_DisplayElementTypeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) {
      throw NativeBindings.PendingException.TakePendingException();
    }
  }

  public sealed class DisplayElementTypeVectorEnumerator : IEnumerator<DisplayElementTypeProxy>, IDisposable, System.Collections.IEnumerator {
    private DisplayElementTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;
    public DisplayElementTypeVectorEnumerator(DisplayElementTypeVector collection) {
      collectionRef = collection;
      // Starting at -1 makes the first MoveNext land on index 0; reading Current before then
      // throws.
      currentIndex = -1;
      currentObject = null;
    }

    public DisplayElementTypeProxy Current {
      get {
        if (currentIndex == -1) {
          throw new InvalidOperationException("Enumeration not started.");
        }

        // Compared against a freshly read Count, so with Count 4 an index of 4 or more throws
        // while 0 to 3 return the cached element.
        if (currentIndex > collectionRef.Count - 1) {
          throw new InvalidOperationException("Enumeration finished.");
        }

        return (DisplayElementTypeProxy) currentObject;
      }
    }

    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    /// <summary>
    /// Moves only if the next index is below Count: with Count 0 the first call tests 0 &lt; 0 and
    /// returns false without touching currentObject.
    /// </summary>
    public bool MoveNext() {
      int size = collectionRef.Count;
      bool moveOkay = currentIndex + 1 < size;
      if (moveOkay) {
        currentIndex++;
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }

    /// <summary>
    /// Returns to the before-first position, so the next MoveNext starts again from index 0.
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
}
}
