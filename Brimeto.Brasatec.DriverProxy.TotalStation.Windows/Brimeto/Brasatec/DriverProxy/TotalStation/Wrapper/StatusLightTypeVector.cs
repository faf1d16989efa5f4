/*
 * Wraps a native vector of status-light values as a read-only .NET sequence. The managed object
 * holds only a pointer and an ownership flag, and every read (size, item, construction) is a call
 * into NativeBindings followed by a check that rethrows any exception the native side left
 * pending. Count and the indexer go back to native code on each use, so the nested enumerator
 * re-reads the size at every step. Dispose deletes the native vector only when this wrapper owns
 * it.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;

public class StatusLightTypeVector : System.Collections.Generic.IEnumerable<StatusLightTypeProxy>
    , System.Collections.IEnumerable {
  /// <summary>
  /// Pointer to the native vector, paired with this wrapper so the wrapper stays reachable while a
  /// native call is using it; replaced by a zero handle once disposed.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True only for a wrapper that owns the native vector; Dispose clears it before deleting so the
  /// delete runs at most once.
  /// </summary>
  protected bool swigCMemOwn;

  internal StatusLightTypeVector(System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(StatusLightTypeVector obj) {
    // A null wrapper maps to a zero handle, so native calls get a null pointer rather than this
    // line throwing.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~StatusLightTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    // The lock keeps the finalizer and an explicit call from both deleting the native vector; a
    // second call finds the zero handle and skips straight to suppressing finalization. A
    // non-owning wrapper only forgets its pointer.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn == true) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_StatusLightTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

    public StatusLightTypeProxy this[int index] {
        get {
            return getitem(index);
        }
    }

    public int Count {
        get {
            // Narrows the native unsigned size to int; every read is a fresh native call.
            return (int)size();
        }
    }

    System.Collections.Generic.IEnumerator<StatusLightTypeProxy> System.Collections.Generic.IEnumerable<StatusLightTypeProxy>.GetEnumerator() {
        return new StatusLightTypeVectorEnumerator(this);
    }

    System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
        return new StatusLightTypeVectorEnumerator(this);
    }

    /// <summary>
    /// Returned as the concrete type so foreach binds to it directly instead of going through the
    /// interface.
    /// </summary>
    public StatusLightTypeVectorEnumerator GetEnumerator() {
        return new StatusLightTypeVectorEnumerator(this);
    }

    public sealed class StatusLightTypeVectorEnumerator : System.Collections.Generic.IEnumerator<StatusLightTypeProxy>, System.Collections.IEnumerator, System.IDisposable {
        private StatusLightTypeVector collectionRef;
        private int currentIndex;
        private object currentObject;

        public StatusLightTypeVectorEnumerator(StatusLightTypeVector collection) {
            collectionRef = collection;
            currentIndex = -1;
            currentObject = null;
        }

        public StatusLightTypeProxy Current {
            get {
                if (currentIndex == -1) {
                    throw new System.InvalidOperationException("Enumeration not started.");
                }
                // MoveNext leaves the index on the last item when it returns false, so this only
                // throws if the native vector shrank after that item was read; with two items the
                // index stops at 1 and Current keeps returning item 1.
                if (currentIndex > collectionRef.Count - 1) {
                    throw new System.InvalidOperationException("Enumeration finished.");
                }
                return (StatusLightTypeProxy)currentObject;
            }
        }

        object System.Collections.IEnumerator.Current {
            get {
                return Current;
            }
        }

        public bool MoveNext() {
            int size = collectionRef.Count;
            // Example: with Count 0 the test is 0 < 0, false, so the index stays -1 and a later
            // Current throws the not-started error.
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
    uint ret = NativeBindings.CSharp_StatusLightTypeVector_size(swigCPtr);
    // Native failures are recorded instead of crossing the boundary; this check turns them into
    // managed exceptions after each call.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public StatusLightTypeProxy getitem(int index) {
    int ret = NativeBindings.CSharp_StatusLightTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The index is passed through without a managed range check, and the native int result is cast
    // to StatusLightTypeProxy.
    return (StatusLightTypeProxy)ret;
  }

  /// <summary>
  /// Creates a new native vector owned by this wrapper, then rethrows any failure the native
  /// constructor recorded.
  /// </summary>
  public StatusLightTypeVector() : this(NativeBindings.CSharp_new_StatusLightTypeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
