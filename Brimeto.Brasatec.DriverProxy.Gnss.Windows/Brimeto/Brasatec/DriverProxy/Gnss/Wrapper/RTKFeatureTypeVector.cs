/*
 * Exposes a native vector of RTKFeatureTypeProxy values as an enumerable managed collection, and
 * no method here adds or removes items. Count and the indexer forward to size and getitem, which
 * call NativeBindings, rethrow any pending native exception and convert each returned int into the
 * enum. The nested enumerator walks indices 0 to Count-1 through the indexer and queries the
 * native size again on every MoveNext. The public constructor creates and owns a native vector,
 * and Dispose or the finalizer frees it.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class RTKFeatureTypeVector : System.Collections.Generic.IEnumerable<RTKFeatureTypeProxy>, System.Collections.IEnumerable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal RTKFeatureTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    // HandleRef ties the native pointer to this wrapper, so the wrapper is not collected while a
    // native call that uses it is still running.
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(RTKFeatureTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~RTKFeatureTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_RTKFeatureTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public RTKFeatureTypeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  System.Collections.Generic.IEnumerator<RTKFeatureTypeProxy> System.Collections.Generic.IEnumerable<RTKFeatureTypeProxy>.GetEnumerator() {
    return new RTKFeatureTypeVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new RTKFeatureTypeVectorEnumerator(this);
  }

  public RTKFeatureTypeVectorEnumerator GetEnumerator() {
    return new RTKFeatureTypeVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class RTKFeatureTypeVectorEnumerator : System.Collections.Generic.IEnumerator<RTKFeatureTypeProxy>
  {
		private RTKFeatureTypeVector collectionRef;
    /// <summary>
    /// The value -1 means no MoveNext has succeeded yet, and Current throws while the index holds
    /// it.
    /// </summary>
    private int currentIndex;
    /// <summary>
    /// Holds the item fetched at the last successful MoveNext, so reading Current does not call
    /// into native code again.
    /// </summary>
    private object currentObject;

    public RTKFeatureTypeVectorEnumerator(RTKFeatureTypeVector collection) {
			collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
		}

    // Type-safe iterator Current
    public RTKFeatureTypeProxy Current {
      get {
				if (currentIndex == -1)
					throw new System.InvalidOperationException("Enumeration not started.");
				// MoveNext never advances past the end, so the index can only exceed Count - 1 if
				// the native vector got smaller after the last successful MoveNext.
				if (currentIndex > collectionRef.Count - 1)
					throw new System.InvalidOperationException("Enumeration finished.");
				return (RTKFeatureTypeProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
			int size = collectionRef.Count;
			// Example with two items: the index moves from -1 to 0, then to 1, and the third call
			// finds 2 < 2 false and returns false without changing the index.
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

    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
	}

  public uint size() {
    uint ret = NativeBindings.RTKFeatureTypeVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public RTKFeatureTypeProxy getitem(int index) {
    int ret = NativeBindings.RTKFeatureTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (RTKFeatureTypeProxy)ret;
  }

  public RTKFeatureTypeVector() : this(NativeBindings.new_RTKFeatureTypeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
