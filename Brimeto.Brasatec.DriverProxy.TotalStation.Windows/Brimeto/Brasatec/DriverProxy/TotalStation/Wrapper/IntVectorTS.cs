/*
 * Wraps a native vector of int values so it can be counted, indexed and walked with foreach. size
 * and getitem each make a native call and then rethrow any exception the native side left pending;
 * Count, the indexer and the enumerator are built on them. The wrapper owns the native vector only
 * when constructed with ownership, and Dispose, from user code or the finalizer, deletes it at
 * most once.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using System.Collections;
  using System.Collections.Generic;
  using TotalStationCalibration;

  public class IntVectorTS : IEnumerable<int> {
    /// <summary>
    /// cMemoryOwn false makes this a view whose Dispose never deletes the native vector.
    /// </summary>
    internal IntVectorTS(IntPtr cPtr, bool cMemoryOwn) {
      swigCMemOwn = cMemoryOwn;
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef getCPtr(IntVectorTS obj) {
      // Null maps to a zero handle for native calls.
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    ~IntVectorTS() {
      Dispose();
    }

    public virtual void Dispose() {
      lock(this) {
        // The flag is reset before deletion and the handle zeroed after it, so the finalizer's
        // later call does nothing.
        if(swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.CSharp_delete_IntVectorTS(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
      }
    }

    public int this[int index] {
      get {
        return getitem(index);
      }
	}

    public int Count {
      get {
        // A native size above int.MaxValue becomes negative through this cast.
        return (int)size();
      }
    }

	IEnumerator<int> IEnumerable<int>.GetEnumerator() {
      return new IntVectorTSEnumerator(this);
    }

    IEnumerator IEnumerable.GetEnumerator() {
      return new IntVectorTSEnumerator(this);
    }

    public IntVectorTSEnumerator GetEnumerator() {
      return new IntVectorTSEnumerator(this);
    }

    // Type-safe enumerator
    public sealed class IntVectorTSEnumerator : IEnumerator<int>
    {
      private IntVectorTS collectionRef;
      private int currentIndex;
      /// <summary>
      /// Holds each int boxed; Current unboxes it, and the index checks ensure it is never null
      /// when read.
      /// </summary>
      private object currentObject;

      public IntVectorTSEnumerator(IntVectorTS collection) {
        collectionRef = collection;
		currentIndex = -1;
		currentObject = null;
      }

      // Type-safe iterator Current
      public int Current {
		get {
          if (currentIndex == -1)
            throw new InvalidOperationException("Enumeration not started.");
          // Only reachable when the native size dropped below currentIndex + 1 after the last
          // successful MoveNext.
          if (currentIndex > collectionRef.Count - 1)
            throw new InvalidOperationException("Enumeration finished.");
          return (int)currentObject;
        }
      }

      // Type-unsafe IEnumerator.Current
      object IEnumerator.Current {
        get {
          return Current;
        }
      }

      public bool MoveNext() {
        int size = collectionRef.Count;
        // Count is queried from native each time; with size 0, currentIndex + 1 < 0 is false and
        // the loop body never runs.
        bool moveOkay = (currentIndex+1 < size) && (size != 0);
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
	  /// Resets position only; the native vector is untouched.
	  /// </summary>
	  public void Dispose() {
	    currentIndex = -1;
		currentObject = null;
	  }
    }

  public uint size() {
    uint ret = NativeBindings.CSharp_IntVectorTS_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public int getitem(int index) {
    int ret = NativeBindings.CSharp_IntVectorTS_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The native vector created here is owned and deleted on Dispose.
  /// </summary>
  public IntVectorTS() : this(NativeBindings.CSharp_new_IntVectorTS(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
}
}
