/*
 * Makes a native vector of target-type values usable from .NET as an enumerable, read-only
 * collection. The wrapper stores the native pointer and whether it owns it; size, item lookup and
 * creation all call NativeBindings and then rethrow any pending native exception. Enumeration runs
 * through the nested enumerator, which re-reads Count and fetches each item by index on every
 * step. Native memory is released only by Dispose, reached directly or from the finalizer, and
 * only when the wrapper owns it.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;

public class TargetTypeVector : System.Collections.Generic.IEnumerable<TargetTypeProxy>
    , System.Collections.IEnumerable {
  /// <summary>
  /// Native vector pointer, kept with this wrapper so it cannot be collected during a native call;
  /// zeroed after Dispose.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// Only an owning wrapper deletes the native vector; the flag is cleared before deletion so it
  /// happens once.
  /// </summary>
  protected bool swigCMemOwn;

  internal TargetTypeVector(System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(TargetTypeVector obj) {
    // Maps a null wrapper to a zero pointer for native calls.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~TargetTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    // The lock serialises finalizer and explicit calls; after the first run the handle is zero, so
    // later calls only suppress finalization.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn == true) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_TargetTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

    public TargetTypeProxy this[int index] {
        get {
            return getitem(index);
        }
    }

    public int Count {
        get {
            // Every read calls native size and narrows the uint to int.
            return (int)size();
        }
    }

    System.Collections.Generic.IEnumerator<TargetTypeProxy> System.Collections.Generic.IEnumerable<TargetTypeProxy>.GetEnumerator() {
        return new TargetTypeVectorEnumerator(this);
    }

    System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
        return new TargetTypeVectorEnumerator(this);
    }

    /// <summary>
    /// The public method foreach binds to, returning the concrete enumerator.
    /// </summary>
    public TargetTypeVectorEnumerator GetEnumerator() {
        return new TargetTypeVectorEnumerator(this);
    }

    public sealed class TargetTypeVectorEnumerator : System.Collections.Generic.IEnumerator<TargetTypeProxy>, System.Collections.IEnumerator, System.IDisposable {
        private TargetTypeVector collectionRef;
        private int currentIndex;
        private object currentObject;

        public TargetTypeVectorEnumerator(TargetTypeVector collection) {
            collectionRef = collection;
            currentIndex = -1;
            currentObject = null;
        }

        public TargetTypeProxy Current {
            get {
                if (currentIndex == -1) {
                    throw new System.InvalidOperationException("Enumeration not started.");
                }
                // The index stays on the last item after MoveNext returns false, so this fires
                // only if the vector has since become shorter.
                if (currentIndex > collectionRef.Count - 1) {
                    throw new System.InvalidOperationException("Enumeration finished.");
                }
                return (TargetTypeProxy)currentObject;
            }
        }

        object System.Collections.IEnumerator.Current {
            get {
                return Current;
            }
        }

        public bool MoveNext() {
            int size = collectionRef.Count;
            // Example: with Count 2 the index moves to 0, then 1; the third call finds 2 < 2 false
            // and leaves it at 1.
            bool moveOkay = (currentIndex + 1 < size);
            if (moveOkay) {
                currentIndex++;
                // The item is read once here and cached for Current.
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
    uint ret = NativeBindings.CSharp_TargetTypeVector_size(swigCPtr);
    // Raises any error the native size call recorded.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public TargetTypeProxy getitem(int index) {
    int ret = NativeBindings.CSharp_TargetTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The index goes to native code unchecked, and the int result is cast to TargetTypeProxy.
    return (TargetTypeProxy)ret;
  }

  /// <summary>
  /// Creates a new owned native vector, then rethrows any failure recorded during creation.
  /// </summary>
  public TargetTypeVector() : this(NativeBindings.CSharp_new_TargetTypeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
