/*
 * Gives read-only managed access to a native vector of doubles. Count and the indexer each call
 * into native code on every use, and the nested enumerator walks the vector through them one index
 * at a time. The public constructor creates an empty native vector that this wrapper owns. The
 * class does not list IDisposable, so Dispose must be called directly rather than through a using
 * statement.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class DoubleVectorGNSS : IEnumerable<double>, IEnumerable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal DoubleVectorGNSS(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(DoubleVectorGNSS obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~DoubleVectorGNSS() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_DoubleVectorGNSS(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public double this[int index] {
    get {
      return getitem(index);
    }
  }

  /// <summary>
  /// The native size is unsigned and is cast to int here.
  /// </summary>
  public int Count {
    get {
      return (int)size();
    }
  } 

  IEnumerator<double> IEnumerable<double>.GetEnumerator() {
    return new DoubleVectorGNSSEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new DoubleVectorGNSSEnumerator(this);
  }

  public DoubleVectorGNSSEnumerator GetEnumerator() {
    return new DoubleVectorGNSSEnumerator(this);
  }

  /// <summary>
  /// The enumerator keeps no copy of the vector. Each step reads Count and the indexer again, so it
  /// reflects the vector as it is at that moment.
  /// </summary>
  public sealed class DoubleVectorGNSSEnumerator : System.Collections.Generic.IEnumerator<double>, System.Collections.IEnumerator {
    private DoubleVectorGNSS collectionRef;
    private int currentIndex;
    private object currentObject;

    public DoubleVectorGNSSEnumerator(DoubleVectorGNSS collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }
         
    /// <summary>
    /// The current element is stored boxed in an object field and unboxed here. The "finished" case
    /// can only arise if Count has dropped below the index after MoveNext advanced, because
    /// MoveNext never moves past the last element.
    /// </summary>
    public double Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (double)currentObject;
      }
    }

    object IEnumerator.Current {
      get {
        return Current;
      }
    }
      
    /// <summary>
    /// Advances only while the next index is below the size. For a size of 3 the index goes -1, 0,
    /// 1, 2, and the fourth call returns false with the index left at 2. For a size of 0 the first
    /// call returns false.
    /// </summary>
    public bool MoveNext() {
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
    /// Disposing only resets the position to before the first element; the vector itself is left
    /// alone.
    /// </summary>
    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }

  public uint size() {
    uint ret = NativeBindings.DoubleVectorGNSS_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public double getitem(int index) {
    double ret = NativeBindings.DoubleVectorGNSS_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public DoubleVectorGNSS() : this(NativeBindings.new_DoubleVectorGNSS(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
