/*
 * Exposes a native vector of instrument face values as an enumerable of InstrumentFaceProxy. Items
 * arrive from native as int and are cast, so getitem has no null case. The wrapper holds a handle
 * and an ownership flag; Dispose, called directly or by the finalizer, deletes the native vector
 * only when the flag is set, and after each native call a pending native exception is rethrown.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using System.Collections;
  using System.Collections.Generic;
  using TotalStationCalibration;

  public class InstrumentFaceVector : IEnumerable<InstrumentFaceProxy> {
    /// <summary>
    /// With cMemoryOwn false, Dispose only clears the handle and never deletes the native vector.
    /// </summary>
    internal InstrumentFaceVector(IntPtr cPtr, bool cMemoryOwn) {
      swigCMemOwn = cMemoryOwn;
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef getCPtr(InstrumentFaceVector obj) {
      // A null wrapper is passed to native as a zero handle.
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    ~InstrumentFaceVector() {
      Dispose();
    }

    public virtual void Dispose() {
      lock(this) {
        // Clearing the flag before deleting and zeroing the handle afterwards makes repeated
        // Dispose calls harmless.
        if(swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.CSharp_delete_InstrumentFaceVector(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
      }
    }

    public InstrumentFaceProxy this[int index] {
      get {
        return getitem(index);
      }
    }

    public int Count {
      get {
        // The unsigned native size is cast to int, so a size above int.MaxValue turns negative.
        return (int)size();
      }
    }

	IEnumerator<InstrumentFaceProxy> IEnumerable<InstrumentFaceProxy>.GetEnumerator() {
      return new InstrumentFaceVectorEnumerator(this);
    }

    IEnumerator IEnumerable.GetEnumerator() {
      return new InstrumentFaceVectorEnumerator(this);
    }

    public InstrumentFaceVectorEnumerator GetEnumerator() {
      return new InstrumentFaceVectorEnumerator(this);
    }

    // Type-safe enumerator
    public sealed class InstrumentFaceVectorEnumerator : IEnumerator<InstrumentFaceProxy>
    {
      private InstrumentFaceVector collectionRef;
      private int currentIndex;
      private object currentObject;

      public InstrumentFaceVectorEnumerator(InstrumentFaceVector collection) {
        collectionRef = collection;
		// -1 means not started; Current throws until MoveNext succeeds.
		currentIndex = -1;
		currentObject = null;
      }

      // Type-safe iterator Current
      public InstrumentFaceProxy Current {
		get {
          if (currentIndex == -1)
            throw new InvalidOperationException("Enumeration not started.");
          // MoveNext stops at the last valid index, so this throws only if the native size shrank
          // after the last move.
          if (currentIndex > collectionRef.Count - 1)
            throw new InvalidOperationException("Enumeration finished.");
          return (InstrumentFaceProxy)currentObject;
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
        // Size is re-read each call; with 3 items the index goes -1, 0, 1, 2 and the fourth call
        // returns false, leaving it at 2.
        bool moveOkay = (currentIndex+1 < size) && (size != 0);
        if (moveOkay) {
          currentIndex++;
		  // The value is boxed into currentObject and unboxed by Current.
		  currentObject = collectionRef[currentIndex];
        }
        return moveOkay;
      }

      public void Reset() {
        currentIndex = -1;
		currentObject = null;
      }

	  /// <summary>
	  /// Resets the position only; the vector stays alive.
	  /// </summary>
	  public void Dispose() {
	    currentIndex = -1;
		currentObject = null;
	  }
    }

  public uint size() {
    uint ret = NativeBindings.CSharp_InstrumentFaceVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public InstrumentFaceProxy getitem(int index) {
    // The pending-exception check runs before the cast, so a native failure throws instead of
    // returning a cast value.
    int ret = NativeBindings.CSharp_InstrumentFaceVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (InstrumentFaceProxy)ret;
  }

  /// <summary>
  /// The new native vector is owned by this wrapper and deleted on Dispose.
  /// </summary>
  public InstrumentFaceVector() : this(NativeBindings.CSharp_new_InstrumentFaceVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
}
}
