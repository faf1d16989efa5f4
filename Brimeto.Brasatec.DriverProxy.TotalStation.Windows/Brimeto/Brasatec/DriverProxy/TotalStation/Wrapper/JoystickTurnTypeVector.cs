/*
 * Presents a native vector of joystick turn types as a read-only enumerable of
 * JoystickTurnTypeProxy values. Count, the indexer and enumeration all go through size and
 * getitem, which call native code and rethrow any pending native exception. The nested enumerator
 * re-reads Count on every MoveNext and fetches each element by index, so it sees the native vector
 * as it is at each step. The public constructor creates and owns a new native vector, while the
 * internal one wraps an existing pointer with the given ownership.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class JoystickTurnTypeVector : IEnumerable<JoystickTurnTypeProxy>
 {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal JoystickTurnTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(JoystickTurnTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~JoystickTurnTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_JoystickTurnTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public JoystickTurnTypeProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      // The native uint size is cast to int without a check.
      return (int)size();
    }
  }

  IEnumerator<JoystickTurnTypeProxy> IEnumerable<JoystickTurnTypeProxy>.GetEnumerator() {
    return new JoystickTurnTypeVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new JoystickTurnTypeVectorEnumerator(this);
  }

  public JoystickTurnTypeVectorEnumerator GetEnumerator() {
    return new JoystickTurnTypeVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class JoystickTurnTypeVectorEnumerator : System.Collections.Generic.IEnumerator<JoystickTurnTypeProxy>, System.IDisposable
    {
    private JoystickTurnTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public JoystickTurnTypeVectorEnumerator(JoystickTurnTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public JoystickTurnTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new System.InvalidOperationException("Enumeration not started.");
        // MoveNext leaves the index on the last element when it returns false, so this fires only
        // if the native vector has shrunk below currentIndex+1 since that element was fetched.
        if (currentIndex > collectionRef.Count - 1)
          throw new System.InvalidOperationException("Enumeration finished.");
        return (JoystickTurnTypeProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      // Example: with size 3, MoveNext yields indices 0, 1 and 2. On the fourth call 2+1 < 3
      // fails, so it returns false and leaves currentIndex at 2. With size 0, the first call
      // returns false.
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
    public void Dispose(){
      // After disposal the index is back at -1, so Current throws the not-started exception.
      currentIndex = -1;
      currentObject = null;
    }
  }
  public JoystickTurnTypeVector() : this(NativeBindings.CSharp_new_JoystickTurnTypeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public uint size() {
    uint ret = NativeBindings.CSharp_JoystickTurnTypeVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public JoystickTurnTypeProxy getitem(int index) {
    int ret = NativeBindings.CSharp_JoystickTurnTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The native int is cast to the enum with no range check.
    return (JoystickTurnTypeProxy)ret;
  }

}

}
