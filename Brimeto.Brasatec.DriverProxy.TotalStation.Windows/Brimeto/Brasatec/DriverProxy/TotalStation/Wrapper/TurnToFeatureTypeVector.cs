/*
 * Wraps a native sequence of turn-to-feature type values behind a read-only, indexable and
 * enumerable managed view. The wrapper holds the native pointer in a HandleRef plus an ownership
 * flag. Dispose, reached directly or from the finalizer, hands the pointer to the native delete
 * call only when that flag is set. Count and the indexer each call into NativeBindings and rethrow
 * any exception the native side left pending. The nested enumerator walks indices 0 to Count-1
 * through the indexer and re-reads Count on every step.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;

public class TurnToFeatureTypeVector : IEnumerable<TurnToFeatureTypeProxy>, IEnumerable {
  /// <summary>
  /// The HandleRef is built with this as its wrapper, so the object stays reachable while a native
  /// call is using it and the finalizer cannot run mid-call.
  /// </summary>
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal TurnToFeatureTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Null maps to a zero handle, so a missing vector can still be passed to a native call as a
  /// HandleRef.
  /// </summary>
  internal static HandleRef GetHandleRef(TurnToFeatureTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~TurnToFeatureTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    // Clearing swigCMemOwn before the delete call and zeroing the handle afterwards make a
    // repeated Dispose, or the finalizer after an explicit Dispose, skip the native delete.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_TurnToFeatureTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public TurnToFeatureTypeProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  #region IEnumerable<TurnToFeatureTypeProxy> Members

  IEnumerator<TurnToFeatureTypeProxy> IEnumerable<TurnToFeatureTypeProxy>.GetEnumerator() {
    return new TurnToFeatureTypeVectorEnumerator(this);
  }

  #endregion

  #region IEnumerable Members

  IEnumerator IEnumerable.GetEnumerator() {
    return new TurnToFeatureTypeVectorEnumerator(this);
  }

  #endregion
  public TurnToFeatureTypeVectorEnumerator GetEnumerator() {
    return new TurnToFeatureTypeVectorEnumerator(this);
  }

  public sealed class TurnToFeatureTypeVectorEnumerator : IEnumerator<TurnToFeatureTypeProxy>
  {
    private int position;
    private object currentObject;
    private TurnToFeatureTypeVector collectionRef;

    public TurnToFeatureTypeVectorEnumerator(TurnToFeatureTypeVector collection) {
      collectionRef = collection;
      position = -1;
    }

    public TurnToFeatureTypeProxy Current {
      get {
        if (position == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // Count is read live, so if the native vector has shrunk below the current position the
        // getter throws instead of returning the cached item.
        if (position > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (TurnToFeatureTypeProxy) currentObject;
      }
    }

    object IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      bool moveOkay = (position + 1 < size);
      if (moveOkay)
      {
        position++;
        currentObject = collectionRef[position];
      }
      return moveOkay;
    }

    public void Reset() {
      position = -1;
      currentObject = null;
    }

      #region IDisposable Members
    public void Dispose() {
      position = -1;
      currentObject = null;
    }
    #endregion
  }

  public TurnToFeatureTypeVector() : this(NativeBindings.CSharp_new_TurnToFeatureTypeVector__SWIG_0(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public uint size() {
    uint ret = NativeBindings.CSharp_TurnToFeatureTypeVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public TurnToFeatureTypeProxy getitem(int index) {
    int ret = NativeBindings.CSharp_TurnToFeatureTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The native call yields an int, and the explicit cast is the only conversion applied to it
    // here.
    return (TurnToFeatureTypeProxy)ret;
  }

}
}
