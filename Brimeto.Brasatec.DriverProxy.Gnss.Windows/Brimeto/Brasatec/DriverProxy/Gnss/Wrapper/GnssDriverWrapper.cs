/*
 * Managed wrappers around native objects, each holding a native pointer and a flag saying whether
 * the wrapper owns it; Dispose deletes the native object only when owned, and the finalizer calls
 * Dispose. After each native call, a pending exception left by the native side is taken and
 * rethrown. The tilt listener routes native callbacks back to managed code. A static delegate is
 * registered with the native object, and it looks up the native pointer in a shared table of weak
 * handles to find the managed listener and invoke its virtual method. Two vector wrappers expose
 * measurement methods and motion states by index and through enumerators that query the native
 * size on every step.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces;
using App.Gnss;
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
public class ITiltValuesListenerProxy : global::System.IDisposable {
  /// <summary>
  /// The native pointer is zeroed once disposed; HandleRef keeps this wrapper reachable for the
  /// length of any native call that receives it.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// The flag is cleared before the native delete, so a later Dispose or the finalizer cannot
  /// delete the same object twice.
  /// </summary>
  protected bool swigCMemOwn;

  /// <summary>
  /// This constructor wraps an existing pointer without attaching callbacks, so a listener built
  /// this way never enters the callback table.
  /// </summary>
  internal ITiltValuesListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(ITiltValuesListenerProxy obj) {
    // Null maps to a zero handle, so native calls receive a null pointer instead of throwing here.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITiltValuesListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // Serializes Dispose between an explicit call and the finalizer.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ITiltValuesListenerProxy(swigCPtr);
          // Must run before the handle is zeroed below, because the table is keyed by the
          // still-valid pointer.
          RemoveReference();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;

    if (obj is ITiltValuesListenerProxy) {
      // Equality is identity of the native pointer, so two wrappers around one pointer are equal,
      // and so are any two disposed wrappers, since both hold zero.
      equal = (((ITiltValuesListenerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    // Consistent with Equals, because equal pointers give equal hashes.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Subclasses override this to receive updates, and the static trampoline calls this virtual
  /// method. The base body forwards the call to the native implementation instead.
  /// </summary>
  public virtual void onTiltValuesUpdate(TiltValuesUpdateProxy tiltValueUpdate) {
    NativeBindings.ITiltValuesListenerProxy_onTiltValuesUpdate(swigCPtr, TiltValuesUpdateProxy.getCPtr(tiltValueUpdate));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Creates and owns a new native listener. A pending exception from creation is thrown before any
  /// callback is attached.
  /// </summary>
  public ITiltValuesListenerProxy() : this(NativeBindings.ITiltValuesListenerProxy_ITiltValuesListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
	AttachManagedCallbackHandlers();
  }

  private void AttachManagedCallbackHandlers()
  {
    // A weak handle lets the listener be collected while still in the table; the trampoline then
    // sees a null Target.
    managedObjReference = GCHandle.Alloc(this, GCHandleType.Weak);
    // Example: a subclass overriding onTiltValuesUpdate(TiltValuesUpdateProxy) gets a table entry.
    // A plain base instance does not, so its callbacks miss the lookup and return.
    if (AttachManagedCallback("onTiltValuesUpdate", onTiltValuesUpdateParamTypes))
    {
      lock(callbackLookupTable){
          // Dictionary.Add throws if this pointer already has an entry.
          callbackLookupTable.Add(swigCPtr.Handle, managedObjReference);
      }
    }
    // The delegate is registered even without a table entry. Because it lives in a static field,
    // it is not collected while registered.
    NativeBindings.ITiltValuesListenerProxy_RegisterCallbacks(swigCPtr, static_onTiltValuesUpdate);
  }

  private void RemoveReference()
  {
    lock(callbackLookupTable){
	  callbackLookupTable.Remove(swigCPtr.Handle);
    }
  }

  private bool AttachManagedCallback(string methodName, Type[] methodTypes)
  {
    // Includes inherited public and non-public instance methods. For an override, the listed
    // method's DeclaringType is the overriding class.
    var methods = GetType().GetMethods(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic);
    System.Reflection.MethodInfo methodInfo = null;

    for (var index = 0; index < methods.Length; index++)
    {
      var method = methods[index];

      if (method.Name != methodName)
      {
        continue;
      }

      var methodParams = method.GetParameters();

      // Overloads with another parameter count are skipped. The first method matching both name
      // and exact types is taken.
      if (methodParams != null && methodParams.Length == methodTypes.Length)
      {
        var matched = true;
      
        // Check the types all match.
        for (var iparams = 0; iparams < methodParams.Length; iparams++)
        {
          if (methodParams[iparams].ParameterType != methodTypes[iparams])
          {
            matched = false;
            break;
          }
        }
      
        if (matched)
        {
          methodInfo = method;
          break;
        }
      }
    }

    if (methodInfo == null)
    {
      return false;
    }

    // Only a method declared in a derived class counts, not this class's own declaration.
    return methodInfo.DeclaringType.IsSubclassOf(typeof(ITiltValuesListenerProxy));
  }
  /// <summary>
  /// The first pointer identifies the native listener, and the second is the update passed to it.
  /// </summary>
  public delegate void SwigDelegateITiltValuesListenerProxy_0(IntPtr intPtr, IntPtr tiltValueUpdate);

  /// <summary>
  /// Static trampoline invoked from native code, which maps the native pointer back to the managed
  /// listener.
  /// </summary>
  private static void onTiltValuesUpdate(IntPtr intPtr, IntPtr tiltValueUpdate) {
      GCHandle gch;
      // Only the lookup runs under the lock; the virtual call runs after it is released.
      lock (callbackLookupTable){    
        // A pointer without an entry, for example after Dispose has removed it, is skipped.
        if (!callbackLookupTable.TryGetValue(intPtr, out gch)) return;
      }
      // Target is null once the listener has been collected, and the callback is then dropped.
      var target = (ITiltValuesListenerProxy)gch.Target;
      if (target != null) {
        // The update is wrapped without ownership, so disposing or finalizing this wrapper never
        // deletes the native update.
        target.onTiltValuesUpdate( new TiltValuesUpdateProxy(tiltValueUpdate, false));
      }
  }

  private static SwigDelegateITiltValuesListenerProxy_0 static_onTiltValuesUpdate = new SwigDelegateITiltValuesListenerProxy_0(onTiltValuesUpdate);
  /// <summary>
  /// The exact parameter list an override must have to be treated as a managed handler.
  /// </summary>
  private static Type[] onTiltValuesUpdateParamTypes = {  typeof(TiltValuesUpdateProxy) };
  private GCHandle managedObjReference;
  /// <summary>
  /// Shared by every listener and keyed by native pointer; all access locks on the dictionary
  /// itself.
  /// </summary>
  private static Dictionary<IntPtr,GCHandle> callbackLookupTable = new Dictionary<IntPtr,GCHandle>();

}
}

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

/// <summary>
/// Indexed view over a native vector; reads go through native calls and are never cached here.
/// </summary>
public class MeasurementMethodVector : global::System.Collections.IEnumerable
    , global::System.Collections.Generic.IEnumerable<MeasurementMethodProxy>
 {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal MeasurementMethodVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(MeasurementMethodVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~MeasurementMethodVector() {
    Dispose();
  }

  /// <summary>
  /// Same ownership rules as the listener, without any callback table to clean up.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_MeasurementMethodVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public uint Size() {
    uint ret = NativeBindings.MeasurementMethodVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public MeasurementMethodProxy getitem(int index) {
    // No bounds check happens here; the index reaches the native call unchanged.
    MeasurementMethodProxy ret = (MeasurementMethodProxy)NativeBindings.MeasurementMethodVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public MeasurementMethodProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      // Converts the native unsigned size to int for the indexer and enumerators.
      return (int)Size();
    }
  }

  /// <summary>
  /// foreach binds to this public overload, while the two explicit ones serve interface callers;
  /// each returns a new enumerator positioned before the first item.
  /// </summary>
  public MeasurementMethodVectorEnumerator GetEnumerator() {
    return new MeasurementMethodVectorEnumerator(this);
  }

  global::System.Collections.Generic.IEnumerator<MeasurementMethodProxy> global::System.Collections.Generic.IEnumerable<MeasurementMethodProxy>.GetEnumerator() {
    return new MeasurementMethodVectorEnumerator(this);
  }

  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new MeasurementMethodVectorEnumerator(this);
  }

  /// <summary>
  /// Creates a native vector that this wrapper owns.
  /// </summary>
  public MeasurementMethodVector() : this(NativeBindings.new_MeasurementMethodVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public sealed class MeasurementMethodVectorEnumerator : global::System.Collections.Generic.IEnumerator<MeasurementMethodProxy>, global::System.IDisposable, global::System.Collections.IEnumerator
  {
    private MeasurementMethodVector collectionRef;
    /// <summary>
    /// A value of -1 means positioned before the first item.
    /// </summary>
    private int currentIndex;
    /// <summary>
    /// Caches the last fetched item, so Current needs no further native call.
    /// </summary>
    private object currentObject;
  
    public MeasurementMethodVectorEnumerator(MeasurementMethodVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }
  
    public MeasurementMethodProxy Current {
      get {
        if (currentIndex == -1)
          throw new System.InvalidOperationException("Enumeration not started.");
        // Example: index 2 was fetched, then the vector shrank to 2 items; 2 > 1, so this throws.
        if (currentIndex > collectionRef.Count - 1)
          throw new System.InvalidOperationException("Enumeration finished.");
        return (MeasurementMethodProxy)currentObject;
      }
    }
  
    // Type-unsafe IEnumerator.Current
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }
  
    public bool MoveNext() {
      // Size is re-read on each step, so changes during enumeration are seen. With 2 items: -1→0
      // true, 0→1 true, then 1+1<2 is false.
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
    /// Resets only the position; the vector itself is not disposed.
    /// </summary>
    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

}
}

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

/// <summary>
/// Same structure as MeasurementMethodVector, holding motion states.
/// </summary>
public class MotionStateVector : global::System.Collections.IEnumerable
    , global::System.Collections.Generic.IEnumerable<MotionStateProxy>
 {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal MotionStateVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(MotionStateVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~MotionStateVector() {
    Dispose();
  }

  /// <summary>
  /// Deletes the native vector only when owned, then zeroes the handle so repeated calls do
  /// nothing.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_MotionStateVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public uint Size() {
    uint ret = NativeBindings.MotionStateVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public MotionStateProxy getitem(int index) {
    // The index goes to the native call unchecked, and errors surface as a pending exception.
    MotionStateProxy ret = (MotionStateProxy)NativeBindings.MotionStateVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public MotionStateProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)Size();
    }
  }

  public MotionStateVectorEnumerator GetEnumerator() {
    return new MotionStateVectorEnumerator(this);
  }

  global::System.Collections.Generic.IEnumerator<MotionStateProxy> global::System.Collections.Generic.IEnumerable<MotionStateProxy>.GetEnumerator() {
    return new MotionStateVectorEnumerator(this);
  }

  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new MotionStateVectorEnumerator(this);
  }

  public MotionStateVector() : this(NativeBindings.new_MotionStateVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Reads the vector live through Count and the indexer instead of taking a snapshot.
  /// </summary>
  public sealed class MotionStateVectorEnumerator : global::System.Collections.Generic.IEnumerator<MotionStateProxy>, global::System.IDisposable, global::System.Collections.IEnumerator
  {
    private MotionStateVector collectionRef;
    private int currentIndex;
    private object currentObject;
  
    public MotionStateVectorEnumerator(MotionStateVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }
  
    public MotionStateProxy Current {
      get {
        if (currentIndex == -1)
          throw new System.InvalidOperationException("Enumeration not started.");
        // Throws only if the vector shrank below the current index after the item was fetched.
        if (currentIndex > collectionRef.Count - 1)
          throw new System.InvalidOperationException("Enumeration finished.");
        return (MotionStateProxy)currentObject;
      }
    }
  
    // Type-unsafe IEnumerator.Current
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }
  
    public bool MoveNext() {
      // Re-queries the native size each call; for an empty vector the first call returns false and
      // the index stays at -1.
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

    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

}
}
