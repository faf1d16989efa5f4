/*
 * Wraps a native vector of observation items so .NET code can read its size and items by index and
 * walk it with foreach. Every native call goes through NativeBindings and, right after it,
 * rethrows any exception the native side left pending. The wrapper keeps a handle and an ownership
 * flag, and Dispose, whether called directly or from the finalizer, deletes the native vector only
 * when that flag is set. Count, the indexer and the enumerator all read items through size and
 * getitem.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using System.Collections;
  using System.Collections.Generic;
  using TotalStationCalibration;

  public class IObservationVector : IEnumerable<ITSObservationProxy> {
    /// <summary>
    /// cMemoryOwn decides whether Dispose deletes the native vector; the public constructor passes
    /// true, while a wrapper built with false leaves the native vector alone when disposed.
    /// </summary>
    internal IObservationVector(IntPtr cPtr, bool cMemoryOwn) {
      swigCMemOwn = cMemoryOwn;
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef getCPtr(IObservationVector obj) {
      // A null wrapper becomes a zero handle, so native calls receive a null pointer instead of a
      // NullReferenceException being thrown here.
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    ~IObservationVector() {
      Dispose();
    }

    public virtual void Dispose() {
      lock(this) {
        // The flag is cleared before the delete and the handle is zeroed afterwards, so a second
        // Dispose, such as the one from the finalizer, deletes nothing again.
        if(swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.CSharp_delete_IObservationVector(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
      }
    }

    public ITSObservationProxy this[int index] {
      get {
        return getitem(index);
      }
    }

    public int Count {
      get {
        // The native size is unsigned; a value above int.MaxValue becomes negative after this
        // cast.
        return (int)size();
      }
    }

	IEnumerator<ITSObservationProxy> IEnumerable<ITSObservationProxy>.GetEnumerator() {
      return new IObservationVectorEnumerator(this);
    }

    IEnumerator IEnumerable.GetEnumerator() {
      return new IObservationVectorEnumerator(this);
    }

    public IObservationVectorEnumerator GetEnumerator() {
      return new IObservationVectorEnumerator(this);
    }

    // Type-safe enumerator
    public sealed class IObservationVectorEnumerator : IEnumerator<ITSObservationProxy>
    {
      private IObservationVector collectionRef;
      private int currentIndex;
      private object currentObject;

      public IObservationVectorEnumerator(IObservationVector collection) {
        collectionRef = collection;
		// -1 marks the position before the first element, so Current throws until MoveNext has
		// succeeded once.
		currentIndex = -1;
		currentObject = null;
      }

      // Type-safe iterator Current
      public ITSObservationProxy Current {
		get {
          if (currentIndex == -1)
            throw new InvalidOperationException("Enumeration not started.");
          // Because MoveNext never moves past the last index, this only throws if Count has
          // dropped below currentIndex + 1 since the last move.
          if (currentIndex > collectionRef.Count - 1)
            throw new InvalidOperationException("Enumeration finished.");
          return (ITSObservationProxy)currentObject;
        }
      }

      // Type-unsafe IEnumerator.Current
      object IEnumerator.Current {
        get {
          return Current;
        }
      }

      public bool MoveNext() {
        // Count is fetched from native on every call, so a change in size during iteration changes
        // where it stops. With size 2: -1 moves to 0, 0 moves to 1, then 2 < 2 is false and
        // currentIndex stays 1.
        int size = collectionRef.Count;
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
	  /// Only resets the position; neither the collection nor its native vector is disposed.
	  /// </summary>
	  public void Dispose() {
	    currentIndex = -1;
		currentObject = null;
	  }
    }

  public uint size() {
    uint ret = NativeBindings.CSharp_IObservationVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public ITSObservationProxy getitem(int index) {
    IntPtr cPtr = NativeBindings.CSharp_IObservationVector_getitem(swigCPtr, index);
    // The item wrapper is built with ownership false, so disposing it never deletes the native
    // item; a zero pointer yields null.
    ITSObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new ITSObservationProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public IObservationVector() : this(NativeBindings.CSharp_new_IObservationVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
}
}
