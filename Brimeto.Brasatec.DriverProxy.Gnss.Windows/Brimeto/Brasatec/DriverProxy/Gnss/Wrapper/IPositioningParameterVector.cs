/*
 * Presents a native list of positioning parameters as a .NET collection with indexing, Count and
 * foreach support, and it offers reading only. Each item is fetched from native code on demand
 * through getitem and wrapped as a non-owning IPositioningParameterProxy, so disposing an item
 * never deletes native data. Only the vector deletes the native list, and only when it owns it.
 * The nested enumerator walks indices from zero and asks the vector for Count on each step.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using App.Gnss;

public class IPositioningParameterVector : IEnumerable<IPositioningParameterProxy>, IEnumerable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal IPositioningParameterVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IPositioningParameterVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPositioningParameterVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_IPositioningParameterVector(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public uint size() {
    uint ret = NativeBindings.IPositioningParameterVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public IPositioningParameterProxy getitem(int index) {
    IntPtr cPtr = NativeBindings.IPositioningParameterVector_getitem(swigCPtr, index);
    IPositioningParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new IPositioningParameterProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Creates a new native list that this wrapper owns, so Dispose or the finalizer deletes it.
  /// </summary>
  public IPositioningParameterVector() : this(NativeBindings.new_IPositioningParameterVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public IPositioningParameterProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      // The native size is unsigned, so a size above int.MaxValue would turn negative in this
      // cast.
      return (int)size();
    }
  }

  /* System.Collections.Generic.IEnumerable<IPositioningParameterProxy> implementation */
  IEnumerator<IPositioningParameterProxy> IEnumerable<IPositioningParameterProxy>.GetEnumerator() {
    return new IPositioningParameterVectorEnumerator(this);
  }

  /* System.Collections.IEnumerable implementation */
  IEnumerator IEnumerable.GetEnumerator() {
    return new IPositioningParameterVectorEnumerator(this);
  }

  public IPositioningParameterVectorEnumerator GetEnumerator() {
    return new IPositioningParameterVectorEnumerator(this);
  }


  public sealed class IPositioningParameterVectorEnumerator : IEnumerator<IPositioningParameterProxy> {
    private IPositioningParameterVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public IPositioningParameterVectorEnumerator(IPositioningParameterVector collection) {
      collectionRef = collection;
      // The value -1 marks the position before the first item, as IEnumerator requires before the
      // first MoveNext.
      currentIndex = -1;
      currentObject = null;
    }
    // IEnumerator<IPositioningParameterProxy> interface implementation
    public IPositioningParameterProxy Current {
      get {
        if(currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // This bound uses the live Count, so it throws only when the vector no longer holds an
        // item at currentIndex. After MoveNext returns false, the index stays on the last item.
        if(currentIndex > collectionRef.Count - 1)
        throw new InvalidOperationException("Enumeration finished.");
        return (IPositioningParameterProxy)currentObject;
      }
    }

    // IEnumerator interface implementation
    object IEnumerator.Current {
      get {
        return Current;
      }
    }
    public bool MoveNext() {
      // Count is read again on each step, so items added or removed in native code change where
      // enumeration stops. For example, with Count 2, successive calls move the index from -1 to 0
      // and then to 1, and the third call returns false.
      int count = collectionRef.Count;
      bool moveOkay = (currentIndex+1 < count);
      if(moveOkay) {
        currentIndex++;
        // The item is fetched once here and cached, so Current makes no native call.
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }

    public void Reset() {
      currentIndex = -1;
      currentObject = null;
    }

    public void Dispose() {
      // Disposing only resets the position, as Reset does. It disposes neither the vector nor the
      // cached item.
      currentIndex = -1;
      currentObject = null;
    }
  }

}

}
