/*
 * Wraps a native vector of positioning parameter types as a read-only .NET enumerable. The wrapper
 * holds a handle to the native memory and a flag that says whether it must delete that memory.
 * Dispose frees the memory at most once and zeroes the handle, and the finalizer also calls
 * Dispose. Size and element reads call NativeBindings directly, then rethrow any exception that
 * native code left pending. The nested enumerator walks indices 0 to Count-1 through the indexer
 * and asks native code for the size on every step.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class PositioningParameterTypeVector : global::System.Collections.Generic.IEnumerable<PositioningParameterTypeProxy>, global::System.Collections.IEnumerable {
  private HandleRef swigCPtr;
  /// <summary>
  /// True only when this wrapper must delete the native vector. The public constructor sets it, and
  /// internal callers choose it.
  /// </summary>
  protected bool swigCMemOwn;

  internal PositioningParameterTypeVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    // The HandleRef ties this wrapper to the pointer, so the wrapper is not collected while a
    // native call that uses the handle is still running.
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(PositioningParameterTypeVector obj) {
    // A null wrapper maps to a zero handle, so native calls get a null pointer rather than a
    // managed NullReferenceException.
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~PositioningParameterTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          // The flag is cleared and the handle is zeroed below. Together these mean repeated
          // Dispose calls, or the finalizer after an explicit Dispose, delete the native vector at
          // most once.
          swigCMemOwn = false;
          NativeBindings.delete_PositioningParameterTypeVector(swigCPtr);
        }
        // A non-owning wrapper skips the delete and only drops its handle.
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public PositioningParameterTypeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public sealed class PositioningParameterTypeVectorEnumerator : global::System.Collections.Generic.IEnumerator<PositioningParameterTypeProxy>, global::System.IDisposable, global::System.Collections.IEnumerator {
    private PositioningParameterTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public PositioningParameterTypeVectorEnumerator(PositioningParameterTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public PositioningParameterTypeProxy Current {
      get {
        if (currentIndex == -1) throw new global::System.InvalidOperationException("Enumeration not started.");
        if (currentIndex > collectionRef.Count - 1) throw new global::System.InvalidOperationException("Enumeration finished.");
        return (PositioningParameterTypeProxy)currentObject;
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
      // Count is read on every call, so each step makes a native size call and sees the current
      // size. With Count 2, the first two calls move the index to 0 and then 1 and return true.
      // The third call returns false and leaves the index at 1.
      bool hasNext = currentIndex + 1 < size;
      if (hasNext) {
        currentIndex++;
        currentObject = collectionRef[currentIndex];
      }
      return hasNext;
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

  global::System.Collections.Generic.IEnumerator<PositioningParameterTypeProxy> global::System.Collections.Generic.IEnumerable<PositioningParameterTypeProxy>.GetEnumerator() {
    return new PositioningParameterTypeVectorEnumerator(this);
  }

  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new PositioningParameterTypeVectorEnumerator(this);
  }

  public PositioningParameterTypeVectorEnumerator GetEnumerator() {
    return new PositioningParameterTypeVectorEnumerator(this);
  }

  // Type-safe enumerable
  public int Count {
    get {
      return (int)size();
    }
  }

  public uint size() {
    uint ret = NativeBindings.PositioningParameterTypeVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public PositioningParameterTypeProxy getitem(int index) {
    var ret = (PositioningParameterTypeProxy)NativeBindings.PositioningParameterTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public PositioningParameterTypeVector() : this(NativeBindings.new_PositioningParameterTypeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
