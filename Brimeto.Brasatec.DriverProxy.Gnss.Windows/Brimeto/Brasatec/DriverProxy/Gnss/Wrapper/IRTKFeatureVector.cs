/*
 * Exposes a native feature list for reading as an enumerable of base feature proxies, built on two
 * native calls: size and getitem. The indexer and Count forward to these calls. The nested
 * enumerator walks indices upward from -1 and re-reads Count on every step, so it stops early if
 * the native list shrinks. Elements come back as non-owning IRTKFeatureProxy objects, and a
 * derived view is reached by passing one to IRTKFeatureProxy.getRTKFeaturePPP or
 * getRTKFeatureUserIdentification.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IRTKFeatureVector : global::System.Collections.Generic.IEnumerable<IRTKFeatureProxy>
{
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal IRTKFeatureVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(IRTKFeatureVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  
  ~IRTKFeatureVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRTKFeatureVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public IRTKFeatureProxy this[int index]
  {
    get
    {
      // Each read calls getitem and builds a new proxy object, and the managed side makes no index
      // check.
      return getitem(index);
    }
  }

  public int Count
  {
    get
    {
      // The native size is unsigned, so a value above int.MaxValue would turn negative in this
      // cast.
      return (int)size();
    }
  }

  global::System.Collections.Generic.IEnumerator<IRTKFeatureProxy> global::System.Collections.Generic.IEnumerable<IRTKFeatureProxy>.GetEnumerator()
  {
    return new IRTKFeatureVectorEnumerator(this);
  }

  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator()
  {
    return new IRTKFeatureVectorEnumerator(this);
  }

  public IRTKFeatureVectorEnumerator GetEnumerator()
  {
    return new IRTKFeatureVectorEnumerator(this);
  }

  // Type-safe enumerator
  /// Note that the IEnumerator documentation requires an InvalidOperationException to be thrown
  /// whenever the collection is modified. This has been done for changes in the size of the
  /// collection but not when one of the elements of the collection is modified as it is a bit
  /// tricky to detect unmanaged code that modifies the collection under our feet.
  public sealed class IRTKFeatureVectorEnumerator : global::System.Collections.Generic.IEnumerator<IRTKFeatureProxy>, global::System.Collections.IEnumerator
  {

    private IRTKFeatureVector collectionRef;
    private int currentIndex;
    /// <summary>
    /// Holds the element fetched by the last successful MoveNext, so reading Current makes no
    /// native call.
    /// </summary>
    private object currentObject;

    public IRTKFeatureVectorEnumerator(IRTKFeatureVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public IRTKFeatureProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // Count is re-read here. This throws only when the list has shrunk below currentIndex+1,
        // because a MoveNext that returns false leaves currentIndex on the last element.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (IRTKFeatureProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object global::System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      // Example: with two elements, the first two calls move currentIndex from -1 to 0 and then to
      // 1. The third call finds 2 < 2 false and leaves the index at 1.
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
    uint ret = NativeBindings.IRTKFeatureVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public IRTKFeatureProxy getitem(int index) {
    IntPtr cPtr = NativeBindings.IRTKFeatureVector_getitem(swigCPtr, index);
    // Elements are wrapped as non-owning base proxies, so disposing one never calls
    // delete_IRTKFeature. A zero pointer gives null.
    IRTKFeatureProxy ret = (cPtr == IntPtr.Zero) ? null : new IRTKFeatureProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Only this path sets ownership. Dispose or the finalizer calls delete_IRTKFeatureVector for a
  /// list created here, but not for a list wrapped by the internal constructor with cMemoryOwn
  /// false.
  /// </summary>
  public IRTKFeatureVector() : this(NativeBindings.new_IRTKFeatureVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
