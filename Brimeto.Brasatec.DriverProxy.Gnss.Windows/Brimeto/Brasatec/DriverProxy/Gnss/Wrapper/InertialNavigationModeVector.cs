/*
 * Exposes a native vector of inertial navigation modes as a read-only enumerable of
 * InertialNavigationModeProxy values. Count and the indexer forward to size and getitem, which
 * call into NativeBindings, rethrow any pending native exception and cast the returned int to
 * InertialNavigationModeProxy. The nested enumerator walks indexes from 0 to Count-1, reading
 * Count again on each MoveNext and caching the current item, so each step makes two native calls.
 * Disposal deletes the native vector only when this wrapper owns it.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class InertialNavigationModeVector : global::System.Collections.Generic.IEnumerable<InertialNavigationModeProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal InertialNavigationModeVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(InertialNavigationModeVector obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~InertialNavigationModeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_InertialNavigationModeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public InertialNavigationModeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      // Reads the size from native code on every access, so it reflects the vector at that moment.
      return (int)size();
    }
  }

  global::System.Collections.Generic.IEnumerator<InertialNavigationModeProxy> global::System.Collections.Generic.IEnumerable<InertialNavigationModeProxy>.GetEnumerator() {
    return new InertialNavigationModeVectorEnumerator(this);
  }

  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new InertialNavigationModeVectorEnumerator(this);
  }

  /// <summary>
  /// This public typed overload lets foreach bind to the concrete enumerator rather than the
  /// interface versions above.
  /// </summary>
  public InertialNavigationModeVectorEnumerator GetEnumerator() {
    return new InertialNavigationModeVectorEnumerator(this);
  }
  public uint size() {
    uint ret = NativeBindings.InertialNavigationModeVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public InertialNavigationModeProxy getitem(int index) {
    int ret = NativeBindings.InertialNavigationModeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (InertialNavigationModeProxy)ret;
  }

  public InertialNavigationModeVector() : this(NativeBindings.new_InertialNavigationModeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }


  public sealed class InertialNavigationModeVectorEnumerator : global::System.Collections.Generic.IEnumerator<InertialNavigationModeProxy>,
    global::System.Collections.IEnumerator {
    
    private InertialNavigationModeVector collectionRef;
    private int currentIndex;
    private object currentObject;
    public InertialNavigationModeVectorEnumerator(InertialNavigationModeVector collection) {
      collectionRef = collection;
      // An index of -1 means not started, so Current throws until the first successful MoveNext.
      currentIndex = -1;
      currentObject = null;
    }
    
    // Type-safe iterator Current
    public InertialNavigationModeProxy Current {
      get {
        if (currentIndex == -1)
          throw new global::System.InvalidOperationException("Enumeration not started.");
        // Compares against the current Count: with Count 3, a failed MoveNext leaves the index at
        // 2, so Current still returns the cached last item; this throws only when Count has
        // dropped to the index or below.
        if (currentIndex > collectionRef.Count - 1)
          throw new global::System.InvalidOperationException("Enumeration finished.");
        return (InertialNavigationModeProxy)currentObject;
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
      // Example: with Count 2, index -1 moves to 0 and then to 1; at index 1 the test 2 < 2 is
      // false, so MoveNext returns false and leaves the state unchanged.
      bool moveOkay = (currentIndex+1 < size);
      if (moveOkay) {
        currentIndex++;
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }
    
    public void Reset() {
      currentIndex = -1;
      currentObject = null;
    }

    /// <summary>
    /// Does the same as Reset; the enumerator holds no native resources of its own to release.
    /// </summary>
    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }
}
}
