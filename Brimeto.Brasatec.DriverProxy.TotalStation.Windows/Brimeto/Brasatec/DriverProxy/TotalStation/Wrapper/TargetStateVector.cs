/*
 * Exposes a native vector of target-state values as a read-only .NET sequence. Each wrapper pairs
 * the native pointer with an ownership flag, and every native call (create, size, getitem) is
 * followed by a check that rethrows any exception recorded on the native side. The nested
 * enumerator reads Count and items through the wrapper, so each step goes back to native code.
 * Dispose frees the native vector once, and only for an owning wrapper; the finalizer routes
 * through the same path.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;

public class TargetStateVector : System.Collections.Generic.IEnumerable<TargetStateProxy>
    , System.Collections.IEnumerable {
  /// <summary>
  /// Native pointer tied to this wrapper for the duration of native calls; becomes a zero handle
  /// after Dispose.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// Decides whether Dispose deletes the native vector; it is cleared before the delete call so the
  /// delete cannot repeat.
  /// </summary>
  protected bool swigCMemOwn;

  internal TargetStateVector(System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(TargetStateVector obj) {
    // Null wrappers become a zero handle for native calls.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~TargetStateVector() {
    Dispose();
  }

  public virtual void Dispose() {
    // A wrapper that does not own the vector only drops its pointer; a repeated call finds the
    // zero handle and does nothing but suppress finalization.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn == true) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_TargetStateVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

    public TargetStateProxy this[int index] {
        get {
            return getitem(index);
        }
    }

    public int Count {
        get {
            // Converts the native uint size to int on every read.
            return (int)size();
        }
    }

    System.Collections.Generic.IEnumerator<TargetStateProxy> System.Collections.Generic.IEnumerable<TargetStateProxy>.GetEnumerator() {
        return new TargetStateVectorEnumerator(this);
    }

    System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
        return new TargetStateVectorEnumerator(this);
    }

    /// <summary>
    /// Used by foreach in preference to the interface methods, so loops get the concrete
    /// enumerator.
    /// </summary>
    public TargetStateVectorEnumerator GetEnumerator() {
        return new TargetStateVectorEnumerator(this);
    }

    public sealed class TargetStateVectorEnumerator : System.Collections.Generic.IEnumerator<TargetStateProxy>, System.Collections.IEnumerator, System.IDisposable {
        private TargetStateVector collectionRef;
        private int currentIndex;
        private object currentObject;

        public TargetStateVectorEnumerator(TargetStateVector collection) {
            collectionRef = collection;
            currentIndex = -1;
            currentObject = null;
        }

        public TargetStateProxy Current {
            get {
                if (currentIndex == -1) {
                    throw new System.InvalidOperationException("Enumeration not started.");
                }
                // Since MoveNext does not advance past the last item, this throws only if the
                // vector has shrunk since that item was read.
                if (currentIndex > collectionRef.Count - 1) {
                    throw new System.InvalidOperationException("Enumeration finished.");
                }
                return (TargetStateProxy)currentObject;
            }
        }

        object System.Collections.IEnumerator.Current {
            get {
                return Current;
            }
        }

        public bool MoveNext() {
            int size = collectionRef.Count;
            // Example: with Count 1 the first call moves to index 0; the second finds 1 < 1 false
            // and stays at 0.
            bool moveOkay = (currentIndex + 1 < size);
            if (moveOkay) {
                currentIndex++;
                // Caching the item here means Current does not call into native code for the
                // value.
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
    uint ret = NativeBindings.CSharp_TargetStateVector_size(swigCPtr);
    // Native errors are recorded and raised here as managed exceptions after the call returns.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public TargetStateProxy getitem(int index) {
    int ret = NativeBindings.CSharp_TargetStateVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // No managed range check on index; the native int is cast to TargetStateProxy.
    return (TargetStateProxy)ret;
  }

  /// <summary>
  /// Creates a new native vector that this wrapper owns, rethrowing any native construction
  /// failure.
  /// </summary>
  public TargetStateVector() : this(NativeBindings.CSharp_new_TargetStateVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
