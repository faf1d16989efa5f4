/*
 * Presents a native vector of datum pointers as a read-only .NET sequence. Count and the indexer
 * each ask the native side for the size or element on every access. Elements are wrapped without
 * ownership, so the vector is the only proxy here that frees native storage. The nested enumerator
 * walks indices from -1 upward and caches the element fetched by MoveNext.
 */
namespace TDDMivimextion.Wrapper {
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;

/// <summary>
/// This type has a public Dispose but does not list IDisposable. It can still be disposed by
/// calling Dispose directly, and otherwise its finalizer frees it. Equals is not overridden, so two
/// vector proxies compare by reference.
/// </summary>
public class KinematicDatumPtrVector : IEnumerable<KinematicDatumProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public KinematicDatumPtrVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(KinematicDatumPtrVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~KinematicDatumPtrVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          TDDMivimextionPINVOKE.delete_KinematicDatumPtrVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// This is read-only. The index goes straight to native getitem with no bounds check on the
  /// managed side.
  /// </summary>
  public KinematicDatumProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  /// <summary>
  /// The native size is unsigned. The cast to int keeps the value unchanged for any size up to
  /// int.MaxValue.
  /// </summary>
  public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<KinematicDatumProxy> IEnumerable<KinematicDatumProxy>.GetEnumerator() {
    return new KinematicDatumPtrVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new KinematicDatumPtrVectorEnumerator(this);
  }

  /// <summary>
  /// foreach binds to this public overload, which returns the concrete enumerator type. The two
  /// explicit interface versions serve callers that hold the vector as IEnumerable.
  /// </summary>
  public KinematicDatumPtrVectorEnumerator GetEnumerator() {
    return new KinematicDatumPtrVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class KinematicDatumPtrVectorEnumerator : System.Collections.Generic.IEnumerator<KinematicDatumProxy>, System.IDisposable {
    private KinematicDatumPtrVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public KinematicDatumPtrVectorEnumerator(KinematicDatumPtrVector collection) {
      collectionRef = collection;
      // An index of -1 means MoveNext has not been called yet. Current throws in that state.
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public KinematicDatumProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // The count is re-read from native code here. With size 2, after the final MoveNext
        // returns false the index stays at 1, so Current still returns the last element; this
        // throw fires only if the vector has shrunk meanwhile.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (KinematicDatumProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    /// <summary>
    /// With size 2, the index moves from -1 to 0 and then to 1, and each call returns true. The
    /// third call sees 2 &lt; 2 is false and leaves the index unchanged. The element is fetched
    /// when the index moves, not when Current is read.
    /// </summary>
    public bool MoveNext() {
      int size = collectionRef.Count;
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
    
    /// <summary>
    /// The enumerator holds no native resource, so Dispose only resets the position, the same as
    /// Reset.
    /// </summary>
    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

  public uint size() {
    uint ret = TDDMivimextionPINVOKE.KinematicDatumPtrVector_size(swigCPtr);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public KinematicDatumProxy getitem(int index) {
    IntPtr cPtr = TDDMivimextionPINVOKE.KinematicDatumPtrVector_getitem(swigCPtr, index);
    // The returned proxy does not own the element, so disposing it never deletes the datum held by
    // the vector. A zero pointer from native code becomes null.
    KinematicDatumProxy ret = (cPtr == IntPtr.Zero) ? null : new KinematicDatumProxy(cPtr, false);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// Creates an empty native vector and takes ownership of it.
  /// </summary>
  public KinematicDatumPtrVector() : this(TDDMivimextionPINVOKE.new_KinematicDatumPtrVector(), true) {
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
