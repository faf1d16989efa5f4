/*
 * Presents a native vector of exposure-mode values as a read-only managed collection that can be
 * enumerated. Count and the indexer each call into native code through size and getitem. Each
 * integer the native side returns is cast to PanoramaExposureModeProxy. The nested enumerator
 * walks the vector by index through those same members, so every step makes native calls. The
 * native vector is deleted by Dispose or the finalizer only when this wrapper owns it, as the
 * public constructor arranges.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

public class PanoramaExposureModeVector : global::System.Collections.Generic.IEnumerable<PanoramaExposureModeProxy>, global::System.Collections.IEnumerable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  /// <summary>
  /// Wraps an existing native vector; cMemoryOwn decides whether Dispose deletes it.
  /// </summary>
  internal PanoramaExposureModeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(PanoramaExposureModeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~PanoramaExposureModeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        
        // Clearing ownership before the delete makes any repeat Dispose skip it.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_PanoramaExposureModeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public PanoramaExposureModeProxy this[int index]  {
    get => getitem(index);
  }

  public int Count {
    // The native size is unsigned; a value above int.MaxValue would come out negative after this
    // cast.
    get => (int)size();
  }

  global::System.Collections.Generic.IEnumerator<PanoramaExposureModeProxy> global::System.Collections.Generic.IEnumerable<PanoramaExposureModeProxy>.GetEnumerator() {
    return new PanoramaExposureModeVectorEnumerator(this);
  }

  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new PanoramaExposureModeVectorEnumerator(this);
  }

  public PanoramaExposureModeVectorEnumerator GetEnumerator() {
    return new PanoramaExposureModeVectorEnumerator(this);
  }

  public uint size() {
    uint ret = global::CameraFeatures.NativeMethods.PanoramaExposureModeVector_size(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending)
    {
      // Let's re-throw our pending exception
      
      throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    }
    return ret;
  }

  public PanoramaExposureModeProxy getitem(int index) {
    int ret = global::CameraFeatures.NativeMethods.PanoramaExposureModeVector_getitem(swigCPtr, index);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending)
    {
      // Let's re-throw our pending exception
      
      throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    }
    // The native side returns the enum's integer value; the cast accepts any value, even one with
    // no named member.
    return (PanoramaExposureModeProxy)ret;
  }

  public PanoramaExposureModeVector() : this(global::CameraFeatures.NativeMethods.new_PanoramaExposureModeVector(), true) {
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending)
    {
      // Let's re-throw our pending exception
      throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    }
  }

  public sealed class PanoramaExposureModeVectorEnumerator : global::System.Collections.Generic.IEnumerator<PanoramaExposureModeProxy>, global::System.IDisposable, global::System.Collections.IEnumerator {
    private PanoramaExposureModeVector collectionRef;
    /// <summary>
    /// -1 means before the first element; Reset and Dispose put it back there.
    /// </summary>
    private int currentIndex;
    private object currentObject;
    public PanoramaExposureModeVectorEnumerator(PanoramaExposureModeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    public PanoramaExposureModeProxy Current {
      get {
        if (currentIndex == -1)
          throw new global::System.InvalidOperationException("Enumeration not started.");
        // Count is read again from native code here, so this fires only if the vector shrank after
        // the last MoveNext; a false MoveNext leaves the index on the last element.
        if (currentIndex > collectionRef.Count - 1)
          throw new global::System.InvalidOperationException("Enumeration finished.");
        return (PanoramaExposureModeProxy)currentObject;
      }
    }

    object global::System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    /// <summary>
    /// Example: with three elements, the first three calls move the index to 0, 1, 2 and cache each
    /// item; the fourth finds 3 &lt; 3 false and returns false with the index still 2.
    /// </summary>
    public bool MoveNext() {
      int size = collectionRef.Count;
      bool moveOkay = currentIndex+1 < size;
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
    /// Resets only this enumerator's position; the vector it walks is not disposed.
    /// </summary>
    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

}

}
