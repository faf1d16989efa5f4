/*
 * Presents a native vector of radio protocol types as a read-only .NET collection that can be
 * indexed, counted and used in foreach. The indexer and Count forward to getitem and size, which
 * call NativeBindings and rethrow pending native exceptions. The nested enumerator walks the
 * indices through the indexer, so each step makes native calls. The public constructor creates and
 * owns a native vector, while the internal one wraps an existing pointer with a caller-chosen
 * ownership flag.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class RadioProtocolTypeVector : IEnumerable<RadioProtocolTypeProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal RadioProtocolTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(RadioProtocolTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~RadioProtocolTypeVector() {
    Dispose();
  }

  /// <summary>
  /// Clears ownership before deleting and zeroes the handle afterwards. Calling it twice, or from
  /// the finalizer after an explicit call, therefore deletes the native vector only once.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_RadioProtocolTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public RadioProtocolTypeProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      // size is unsigned. A value above int.MaxValue, such as 2147483648, would become -2147483648
      // after this cast.
      return (int)size();
    }
  }

  IEnumerator<RadioProtocolTypeProxy> IEnumerable<RadioProtocolTypeProxy>.GetEnumerator() {
    return new RadioProtocolTypeVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new RadioProtocolTypeVectorEnumerator(this);
  }

  /// <summary>
  /// This public typed overload lets foreach bind to the sealed enumerator directly. The two
  /// explicit versions return the same type to interface callers.
  /// </summary>
  public RadioProtocolTypeVectorEnumerator GetEnumerator() {
    return new RadioProtocolTypeVectorEnumerator(this);
  }

  public sealed class RadioProtocolTypeVectorEnumerator : IEnumerator<RadioProtocolTypeProxy>, IEnumerator
  {
    private RadioProtocolTypeVector collectionRef;
    /// <summary>
    /// -1 means before the first element. MoveNext advances it, and Reset or Dispose returns it to
    /// -1.
    /// </summary>
    private int currentIndex;
    private object currentObject;

    public RadioProtocolTypeVectorEnumerator(RadioProtocolTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public RadioProtocolTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // Count is re-read from native code here, so this check fires only if the vector has
        // shrunk below currentIndex+1 since the last step. Once MoveNext returns false,
        // currentIndex stays on the last element.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (RadioProtocolTypeProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      // The size is read again on every step. Trace with 2 items: the index goes from -1 to 0
      // (true), then 0 to 1 (true), then 1+1<2 is false and the index stays at 1.
      int size = collectionRef.Count;
      bool moveOkay = (currentIndex+1 < size);
      if (moveOkay) {
        currentIndex++;
        // The element is cached here, so Current does not call native code again.
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }

    public void Reset() {
      currentIndex = -1;
      currentObject = null;
    }
    
    /// <summary>
    /// Only resets the position. The collection and its native vector are left alone.
    /// </summary>
    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }

  public uint size() {
    uint ret = NativeBindings.RadioProtocolTypeVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public RadioProtocolTypeProxy getitem(int index) {
    // The native int is cast to the enum with no range check in this method.
    RadioProtocolTypeProxy ret = (RadioProtocolTypeProxy)NativeBindings.RadioProtocolTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public RadioProtocolTypeVector() : this(NativeBindings.new_RadioProtocolTypeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}
}
