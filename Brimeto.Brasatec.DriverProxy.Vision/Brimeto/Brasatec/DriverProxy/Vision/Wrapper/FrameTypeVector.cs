/*
 * Presents a natively held sequence of FrameTypeProxy values from the common wrapper namespace as
 * a read-only .NET enumerable. Each access passes the stored handle to NativeMethods, and any
 * error the native side leaves pending in ErrorState is thrown right after the call. Because Count
 * and the indexer are native calls, the nested enumerator checks the current size on every step
 * instead of caching it. Releasing the handle happens in Dispose, which the finalizer also calls,
 * and deletion of the native vector depends on the ownership flag set at construction.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper;



using System;

using System.Runtime.InteropServices;

using CameraFeatures;


public class FrameTypeVector : System.Collections.Generic.IEnumerable<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy>, System.Collections.IEnumerable {
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper created the vector and must delete it. A wrapper built around a pointer
  /// that it does not own only drops its handle.
  /// </summary>
  protected bool swigCMemOwn;

  internal FrameTypeVector(nint cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(FrameTypeVector obj) {
    return (obj == null) ? new HandleRef(null, System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~FrameTypeVector() {
    this.Dispose();
  }

  public virtual void Dispose() {
    // The lock serialises an explicit Dispose with the finalizer's call. Clearing the flag first
    // means the native delete runs at most once per wrapper.
    lock(this) {
      if(swigCPtr.Handle != System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_FrameTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, System.IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
    }
  }

  public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  System.Collections.Generic.IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy> System.Collections.Generic.IEnumerable<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy>.GetEnumerator() {
    return new FrameTypeVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new FrameTypeVectorEnumerator(this);
  }

  public FrameTypeVectorEnumerator GetEnumerator() {
    return new FrameTypeVectorEnumerator(this);
  }

  public sealed class FrameTypeVectorEnumerator : System.Collections.Generic.IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy>, System.IDisposable, System.Collections.IEnumerator 
  {
    private FrameTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public FrameTypeVectorEnumerator(FrameTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy Current {
      get {
        // A -1 index means MoveNext has not yet succeeded, and Reset or Dispose sets it back to
        // -1. MoveNext never moves past the last item, so the "finished" case is reached only when
        // Count has shrunk below the index since the last move.
        if (currentIndex == -1) {
          throw new System.InvalidOperationException("Enumeration not started.");
        }

        else if (currentIndex > collectionRef.Count - 1) {
          throw new System.InvalidOperationException("Enumeration finished.");
        }

        return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      // The size is read from native code on each call, so changes to the vector are seen between
      // steps.
      int size = collectionRef.Count;

      bool moveOkay = (currentIndex + 1 < size);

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

    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }
  public uint size() {
    uint ret = (uint)NativeMethods.FrameTypeVector_size(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy getitem(int index) {
    // Out-of-range indexes are not checked here. Any native error surfaces through ErrorState, and
    // the int result is cast to the proxy type.
    int ret = (int)NativeMethods.FrameTypeVector_getitem(swigCPtr, index);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy)ret;
  }

  public FrameTypeVector() : this(NativeMethods.new_FrameTypeVector(), true) {
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}
