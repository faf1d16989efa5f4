/*
 * Presents a native vector of target-aiming parameter values to .NET code as an enumerable
 * collection. A wrapper keeps the native pointer and a flag saying whether it must delete it; all
 * reads go through NativeBindings, and each call is followed by a pending-exception check that
 * rethrows native errors as managed ones. The nested enumerator walks indexes from -1 upward,
 * asking the vector for Count and for each item through the indexer, which calls getitem.
 * Releasing the native memory happens only in Dispose, either called directly or from the
 * finalizer.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;

public class TargetAimingParameterTypeVector : System.Collections.Generic.IEnumerable<TargetAimingParameterTypeProxy>
    , System.Collections.IEnumerable {
  /// <summary>
  /// Handle to the native vector; the HandleRef ties it to this wrapper so the wrapper is not
  /// collected in the middle of a native call.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// Set by whoever constructs the wrapper; only an owning wrapper deletes the native vector.
  /// </summary>
  protected bool swigCMemOwn;

  internal TargetAimingParameterTypeVector(System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(TargetAimingParameterTypeVector obj) {
    // Lets callers pass a null wrapper to native code as a zero pointer.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~TargetAimingParameterTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    // Clearing the flag before the delete and zeroing the handle afterwards make repeat calls
    // harmless: the second call skips both branches and only suppresses finalization.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn == true) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_TargetAimingParameterTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

    public TargetAimingParameterTypeProxy this[int index] {
        get {
            // Each access is a separate native call; no values are cached in the wrapper.
            return getitem(index);
        }
    }

    public int Count {
        get {
            // The uint from size() is cast to int for the collection contract.
            return (int)size();
        }
    }

    System.Collections.Generic.IEnumerator<TargetAimingParameterTypeProxy> System.Collections.Generic.IEnumerable<TargetAimingParameterTypeProxy>.GetEnumerator() {
        return new TargetAimingParameterTypeVectorEnumerator(this);
    }

    System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
        return new TargetAimingParameterTypeVectorEnumerator(this);
    }

    /// <summary>
    /// foreach picks this public method over the explicit interface ones, so iteration uses the
    /// sealed enumerator type.
    /// </summary>
    public TargetAimingParameterTypeVectorEnumerator GetEnumerator() {
        return new TargetAimingParameterTypeVectorEnumerator(this);
    }

    public sealed class TargetAimingParameterTypeVectorEnumerator : System.Collections.Generic.IEnumerator<TargetAimingParameterTypeProxy>, System.Collections.IEnumerator, System.IDisposable {
        private TargetAimingParameterTypeVector collectionRef;
        private int currentIndex;
        private object currentObject;

        public TargetAimingParameterTypeVectorEnumerator(TargetAimingParameterTypeVector collection) {
            collectionRef = collection;
            currentIndex = -1;
            currentObject = null;
        }

        public TargetAimingParameterTypeProxy Current {
            get {
                // Before the first successful MoveNext, and after Reset or Dispose, the index is
                // -1.
                if (currentIndex == -1) {
                    throw new System.InvalidOperationException("Enumeration not started.");
                }
                // Count is read again here, so the check compares against the current native size,
                // not the size seen during MoveNext.
                if (currentIndex > collectionRef.Count - 1) {
                    throw new System.InvalidOperationException("Enumeration finished.");
                }
                return (TargetAimingParameterTypeProxy)currentObject;
            }
        }

        object System.Collections.IEnumerator.Current {
            get {
                return Current;
            }
        }

        public bool MoveNext() {
            int size = collectionRef.Count;
            // Example: with three items, calls move the index to 0, 1, 2; the fourth finds 3 < 3
            // false and leaves the index at 2.
            bool moveOkay = (currentIndex + 1 < size);
            if (moveOkay) {
                currentIndex++;
                // The fetched value is stored so repeated reads of Current make no native call.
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
    uint ret = NativeBindings.CSharp_TargetAimingParameterTypeVector_size(swigCPtr);
    // Any error the native size call recorded is raised here rather than being returned with the
    // value.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public TargetAimingParameterTypeProxy getitem(int index) {
    int ret = NativeBindings.CSharp_TargetAimingParameterTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The native int is cast to TargetAimingParameterTypeProxy with no managed range check on
    // index.
    return (TargetAimingParameterTypeProxy)ret;
  }

  /// <summary>
  /// Allocates a new native vector owned by this wrapper; a recorded native failure is rethrown
  /// after construction.
  /// </summary>
  public TargetAimingParameterTypeVector() : this(NativeBindings.CSharp_new_TargetAimingParameterTypeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
