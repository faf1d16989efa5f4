/*
 * Wraps a native vector of Bluetooth devices so managed code can read its length, index into it
 * and enumerate it with foreach. The wrapper holds a native handle and an ownership flag, and
 * Dispose or the finalizer deletes the native vector only when the flag is set. Elements come back
 * as device wrappers that do not own their native objects. After every native call, a pending
 * native error is checked and rethrown as a managed exception.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using global::System;
using global::System.Runtime.InteropServices;
using global::System.Collections;
using global::System.Collections.Generic;
using global::App.Gnss;

public class BluetoothDeviceVector : IEnumerable<BluetoothDeviceProxy>, IEnumerable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal BluetoothDeviceVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(BluetoothDeviceVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~BluetoothDeviceVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_BluetoothDeviceVector(swigCPtr);
        }
        // Zeroing the handle makes a repeated Dispose, or the finalizer after an explicit Dispose,
        // skip the delete.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public BluetoothDeviceProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  global::System.Collections.Generic.IEnumerator<BluetoothDeviceProxy> global::System.Collections.Generic.IEnumerable<BluetoothDeviceProxy>.GetEnumerator() {
    return new BluetoothDeviceVectorEnumerator(this);
  }

  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new BluetoothDeviceVectorEnumerator(this);
  }

  public BluetoothDeviceVectorEnumerator GetEnumerator() {
    return new BluetoothDeviceVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class BluetoothDeviceVectorEnumerator : global::System.Collections.Generic.IEnumerator<BluetoothDeviceProxy>, global::System.IDisposable 
    , global::System.Collections.IEnumerator
  {
    private BluetoothDeviceVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public BluetoothDeviceVectorEnumerator(BluetoothDeviceVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public BluetoothDeviceProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // After MoveNext returns false, the index stays on the last item, so this check throws
        // only if the vector has since shrunk below the index.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (BluetoothDeviceProxy)currentObject;
      }
    }

    // IEnumerator
    object global::System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      bool moveOkay = (currentIndex+1 < size);
      if (moveOkay) {
        currentIndex++;
        // The element is fetched once here and cached, so Current does not call into native code.
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }

    public void Reset() {
      currentIndex = -1;
      currentObject = null;
    }

    public void Dispose() {
      // Disposing the enumerator only rewinds it and leaves the vector it walks untouched.
      currentIndex = -1;
      currentObject = null;
    }
  }

  public uint size() {
    uint ret = NativeBindings.BluetoothDeviceVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public BluetoothDeviceProxy getitem(int index) {
    IntPtr cPtr = NativeBindings.BluetoothDeviceVector_getitem(swigCPtr, index);
    // A zero pointer yields null. Otherwise the wrapper is built with ownership false, so
    // disposing or finalizing it never deletes the native element.
    BluetoothDeviceProxy ret = (cPtr == IntPtr.Zero) ? null : new BluetoothDeviceProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public BluetoothDeviceVector() : this(NativeBindings.new_BluetoothDeviceVector(), true) {
    // The chained constructor creates an empty native vector owned by this wrapper before this
    // check runs.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
