/*
 * Exposes a native vector of receiver file records as a read-only .NET enumerable of
 * ReceiverFileInfoProxy. The vector wrapper owns its native memory when created by the public
 * constructor and frees it once in Dispose, which the finalizer also calls. Elements come back as
 * non-owning proxies over native element pointers, so disposing an element frees nothing. The
 * enumerator steps through indices with the indexer and re-reads Count from native code on each
 * step.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ReceiverFileInfoVector : global::System.Collections.Generic.IEnumerable<ReceiverFileInfoProxy>, global::System.Collections.IEnumerable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal ReceiverFileInfoVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ReceiverFileInfoVector obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~ReceiverFileInfoVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // A zero handle means the wrapper is already disposed. A second call therefore only
      // suppresses finalization.
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ReceiverFileInfoVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public ReceiverFileInfoProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public sealed class ReceiverFileInfoVectorEnumerator : global::System.Collections.Generic.IEnumerator<ReceiverFileInfoProxy>, global::System.IDisposable, global::System.Collections.IEnumerator {
    private ReceiverFileInfoVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public ReceiverFileInfoVectorEnumerator(ReceiverFileInfoVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      // The value -1 marks an enumerator that has not started, and Current throws until MoveNext
      // succeeds.
      currentObject = null;
    }

    // Type-safe iterator Current
    public ReceiverFileInfoProxy Current {
      get {
        if (currentIndex == -1) throw new global::System.InvalidOperationException("Enumeration not started.");
        if (currentIndex > collectionRef.Count - 1) throw new global::System.InvalidOperationException("Enumeration finished.");
        return (ReceiverFileInfoProxy)currentObject;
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
      // For an empty vector, Count is 0, so the first call returns false. The index stays at -1,
      // which leaves Current throwing "not started".
      bool hasNext = currentIndex + 1 < size;
      if (hasNext) {
        currentIndex++;
        currentObject = collectionRef[currentIndex];
      }
      return hasNext;
    }

    public void Reset() {
      currentIndex = -1;
      // Reset and Dispose both return the enumerator to its not-started state. Neither one touches
      // the native vector.
      currentObject = null;
    }

    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }

  global::System.Collections.Generic.IEnumerator<ReceiverFileInfoProxy> global::System.Collections.Generic.IEnumerable<ReceiverFileInfoProxy>.GetEnumerator() {
    return new ReceiverFileInfoVectorEnumerator(this);
  }

  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new ReceiverFileInfoVectorEnumerator(this);
  }

  public ReceiverFileInfoVectorEnumerator GetEnumerator() {
    return new ReceiverFileInfoVectorEnumerator(this);
  }

  // Type-safe enumerable
  public int Count {
    get {
      // Each read of Count makes a native size call.
      return (int)size();
    }
  }

  public uint size() {
    uint ret = NativeBindings.ReceiverFileInfoVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public ReceiverFileInfoProxy getitem(int index) {
    global::System.IntPtr cPtr = NativeBindings.ReceiverFileInfoVector_getitem(swigCPtr, index);
    // A zero element pointer becomes null. Otherwise the proxy wraps the pointer without
    // ownership, so disposing it never deletes the element.
    ReceiverFileInfoProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new ReceiverFileInfoProxy(cPtr, false);
    // The check runs after wrapping. If it throws, the non-owning proxy is dropped without any
    // native delete.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public ReceiverFileInfoVector() : this(NativeBindings.new_ReceiverFileInfoVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
