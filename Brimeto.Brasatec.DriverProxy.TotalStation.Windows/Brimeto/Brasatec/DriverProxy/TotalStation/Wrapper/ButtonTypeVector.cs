/*
 * Wraps a native vector of button types so managed code can read its size and elements and walk it
 * with foreach. Every read passes the stored handle to NativeBindings, and after each native call
 * any exception the native side recorded is taken and rethrown in managed code. The nested
 * enumerator reads through the wrapper's indexer and re-reads Count on every step, so it follows
 * the vector's current native length rather than a snapshot.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using TotalStationCalibration;
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
public class ButtonTypeVector : IEnumerable<ButtonTypeProxy> {
  private HandleRef swigCPtr;
  /// <summary>
  /// When true, Dispose deletes the native vector; wrappers made through the internal constructor
  /// with false leave deletion to whoever owns the pointer.
  /// </summary>
  protected bool swigCMemOwn;
  internal ButtonTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    // HandleRef ties this wrapper to the pointer so the garbage collector cannot finalize it while
    // a native call using the handle is still running.
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper maps to a zero handle, so native calls receive a null pointer instead of a
  /// NullReferenceException being thrown here.
  /// </summary>
  internal static HandleRef GetCPtr(ButtonTypeVector obj) {
    return obj == null ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ButtonTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    // Clearing ownership before the delete and zeroing the handle afterwards make every later
    // call, including the finalizer's, skip the native delete.
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ButtonTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public ButtonTypeProxy this[int index]
  {
    get {
      return getitem(index);
    }
  }

  public int Count
  {
    get {
      return (int) size();
    }
  }

  IEnumerator<ButtonTypeProxy> IEnumerable<ButtonTypeProxy>.GetEnumerator() {
    return new ButtonTypeVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new ButtonTypeVectorEnumerator(this);
  }

  public ButtonTypeVectorEnumerator GetEnumerator() {
    return new ButtonTypeVectorEnumerator(this);
  }

  public uint size() {
    uint ret = NativeBindings.CSharp_ButtonTypeVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) {
      throw NativeBindings.PendingException.TakePendingException();
    }

    return ret;
  }

  /// <summary>
  /// Any exception the native call recorded is thrown before the returned int is cast to
  /// ButtonTypeProxy.
  /// </summary>
  public ButtonTypeProxy getitem(int index) {
    int ret = NativeBindings.CSharp_ButtonTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) {
      throw NativeBindings.PendingException.TakePendingException();
    }

    return (ButtonTypeProxy) ret;
  }

  /// <summary>
  /// Ownership is true here, so Dispose or the finalizer deletes the native vector this constructor
  /// creates.
  /// </summary>
  public ButtonTypeVector() : this(NativeBindings.CSharp_new_ButtonTypeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) {
      throw NativeBindings.PendingException.TakePendingException();
    }
  }

  public sealed class ButtonTypeVectorEnumerator : IEnumerator<ButtonTypeProxy>, IDisposable, System.Collections.IEnumerator {
    private ButtonTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;
    public ButtonTypeVectorEnumerator(ButtonTypeVector collection) {
      collectionRef = collection;
      // Index -1 means no element has been reached yet; MoveNext has to succeed once before
      // Current can be read.
      currentIndex = -1;
      currentObject = null;
    }

    public ButtonTypeProxy Current {
      get {
        if (currentIndex == -1) {
          throw new InvalidOperationException("Enumeration not started.");
        }

        // Count is fetched from the native vector again here, so this throws whenever Count is at
        // most currentIndex, for example index 2 with Count 2.
        if (currentIndex > collectionRef.Count - 1) {
          throw new InvalidOperationException("Enumeration finished.");
        }

        return (ButtonTypeProxy) currentObject;
      }
    }

    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    /// <summary>
    /// With Count 3 the index goes -1, 0, 1, 2 over three true results; the fourth call tests 3
    /// &lt; 3, returns false and leaves the index at 2.
    /// </summary>
    public bool MoveNext() {
      int size = collectionRef.Count;
      bool moveOkay = currentIndex + 1 < size;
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
    /// Only the position is reset; the vector and its native memory are left untouched.
    /// </summary>
    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }
}
}
