/*
 * Wraps native objects in managed classes. Three vector types give indexed, counted and enumerable
 * access to native sequences of link parameter values, log info containers and log info items. Two
 * proxy classes wrap a single log info container and an update object built from one. Each wrapper
 * keeps its native pointer in a HandleRef together with a flag that says whether it owns that
 * memory, and only owning wrappers call the native delete when disposed or finalized. Every
 * NativeBindings call is followed by a check of NativeBindings.PendingException, which rethrows
 * any stored exception on the managed side. Data moves from an update, to its container, to a
 * LogInfoVector, and then to ILogInfoProxy items read one at a time through the indexers.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
    using System;
    using System.Runtime.InteropServices;
    using App.Gnss;

    /// <summary>
    /// Read-only view of a native sequence of LinkParameterTypeProxy values: Count and the indexer
    /// each make a fresh native call, so nothing is cached on the managed side.
    /// </summary>
    public class LinkParameterTypeVector : System.Collections.Generic.IEnumerable<LinkParameterTypeProxy>, System.Collections.IEnumerable {
    /// <summary>
    /// Native pointer wrapped with this object as the HandleRef target, so the wrapper cannot be
    /// collected while a native call that uses it is still running.
    /// </summary>
    private HandleRef swigCPtr;
    /// <summary>
    /// True when this wrapper must delete the native object. Dispose clears it so that the delete
    /// can run at most once.
    /// </summary>
    protected bool swigCMemOwn;
    
    /// <summary>
    /// The caller decides ownership: pass true only when nothing else will free cPtr.
    /// </summary>
    internal LinkParameterTypeVector(IntPtr cPtr, bool cMemoryOwn) {
      swigCMemOwn = cMemoryOwn;
      swigCPtr = new HandleRef(this, cPtr);
    }

    /// <summary>
    /// Lets a null wrapper reach native code as a zero pointer instead of throwing.
    /// </summary>
    internal static HandleRef GetCPtr(LinkParameterTypeVector obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    /// <summary>
    /// The finalizer runs the same path as Dispose, so an owning wrapper that is never disposed
    /// still frees its native object when it is collected.
    /// </summary>
    ~LinkParameterTypeVector() {
      Dispose();
    }

    /// <summary>
    /// Locking on the instance keeps a Dispose call and the finalizer, or two Dispose calls, from
    /// both reaching the native delete.
    /// </summary>
    public virtual void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          // Clearing the flag before the delete means a repeated call finds a zero handle or a
          // false flag and skips the delete.
          if(swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_LinkParameterTypeVector(swigCPtr);
          }
          // A non-owning wrapper also gets its handle zeroed, so later calls pass a null pointer
          // instead of a pointer whose owner may already have freed it.
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        // This runs on every call, including repeated ones, so the finalizer never runs after an
        // explicit Dispose.
        GC.SuppressFinalize(this);
      }
    }

    /// <summary>
    /// No bounds check is done here; the index goes straight to the native getitem, and any failure
    /// comes back through the pending-exception check.
    /// </summary>
    public LinkParameterTypeProxy this[int index] {
      get {
        return getitem(index);
      }
    }

    /// <summary>
    /// Converts the native unsigned size to int with the default unchecked cast, so a size above
    /// int.MaxValue would come out negative.
    /// </summary>
    public int Count {
      get {
        return (int)size();
      }
    }

    System.Collections.Generic.IEnumerator<LinkParameterTypeProxy> System.Collections.Generic.IEnumerable<LinkParameterTypeProxy>.GetEnumerator() {
      return new LinkParameterTypeVectorEnumerator(this);
    }
    
    System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
      return new LinkParameterTypeVectorEnumerator(this);
    }
    
    /// <summary>
    /// The public, strongly typed GetEnumerator lets foreach use the sealed enumerator directly.
    /// The two explicit interface versions return the same kind of enumerator for generic and
    /// non-generic callers.
    /// </summary>
    public LinkParameterTypeVectorEnumerator GetEnumerator() {
      return new LinkParameterTypeVectorEnumerator(this);
    }
    
    // Type-safe enumerator
    public sealed class LinkParameterTypeVectorEnumerator : System.Collections.Generic.IEnumerator<LinkParameterTypeProxy>
    , System.Collections.IEnumerator
    {
      /// <summary>
      /// currentIndex is -1 before the first MoveNext. currentObject holds the item fetched by the
      /// last successful MoveNext, so Current does not make a new native call.
      /// </summary>
      private LinkParameterTypeVector collectionRef;
      private int currentIndex;
      private object currentObject;
      
      public LinkParameterTypeVectorEnumerator(LinkParameterTypeVector collection) {
        collectionRef = collection;
        currentIndex = -1;
        currentObject = null;
      }

      // Type-safe iterator Current
      public LinkParameterTypeProxy Current {
        get {
          // -1 means MoveNext has not yet succeeded, either because it was never called or because
          // of a Reset or Dispose.
          if (currentIndex == -1)
            throw new System.InvalidOperationException("Enumeration not started.");
          // Compared against the live Count. With three items, MoveNext stops at index 2 and
          // returns false on its fourth call while leaving the index at 2. This throw happens only
          // if the native vector has shrunk below currentIndex+1 since then.
          if (currentIndex > collectionRef.Count - 1)
            throw new System.InvalidOperationException("Enumeration finished.");
          return (LinkParameterTypeProxy)currentObject;
        }
      }

      // Type-unsafe IEnumerator.Current
      object System.Collections.IEnumerator.Current {
        get {
          return Current;
        }
      }

      /// <summary>
      /// Reads Count again on every step, so items added to the native vector during enumeration
      /// are still visited.
      /// </summary>
      public bool MoveNext() {
        int size = collectionRef.Count;
        // Example: with size 0, currentIndex+1 is 0, which is not less than 0, so the first call
        // returns false and nothing is fetched.
        bool moveOkay = (currentIndex+1 < size);
        if (moveOkay) {
          currentIndex++;
          currentObject = collectionRef[currentIndex];
        }
        return moveOkay;
      }

      /// <summary>
      /// Sets the enumerator back to its not-started state. The next MoveNext starts again at index
      /// 0.
      /// </summary>
      public void Reset() {
        currentIndex = -1;
        currentObject = null;
      }
      
      /// <summary>
      /// Holds no native resource; it only resets state, so Current throws "Enumeration not
      /// started." afterwards.
      /// </summary>
      public void Dispose() {
        currentIndex = -1;
        currentObject = null;
      }
    }

    public uint size() {
      uint ret = NativeBindings.LinkParameterTypeVector_size(swigCPtr);
      // The native layer records errors instead of throwing across the boundary. This check turns
      // a recorded error into a managed exception before the value is used.
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    public LinkParameterTypeProxy getitem(int index) {
      int ret = NativeBindings.LinkParameterTypeVector_getitem(swigCPtr, index);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      // The native call returns an int, which is cast straight to the enum. Values that match no
      // named member pass through unchanged.
      return (LinkParameterTypeProxy)ret;
    }

    /// <summary>
    /// The native vector is created in the constructor initializer, before this body runs, so the
    /// exception check comes after the wrapper already holds the new handle and owns it.
    /// </summary>
    public LinkParameterTypeVector() : this(NativeBindings.new_LinkParameterTypeVector(), true) {
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

  }

    
    /// <summary>
    /// Wraps one native log info container. Its equality is based on identity, using the native
    /// address, so two wrappers for the same native object compare equal whatever their ownership.
    /// </summary>
    public class LogInfoContainerProxy : IDisposable {
    private System.Runtime.InteropServices.HandleRef swigCPtr;
    protected bool swigCMemOwn;

    internal LogInfoContainerProxy(IntPtr cPtr, bool cMemoryOwn) {
      swigCMemOwn = cMemoryOwn;
      swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
    }

    internal static HandleRef GetCPtr(LogInfoContainerProxy obj) {
      return (obj == null) ? new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    ~LogInfoContainerProxy() {
      Dispose();
    }

    public virtual void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          if(swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_LogInfoContainerProxy(swigCPtr);
          }
          swigCPtr = new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
      }
    }

    /// <summary>
    /// Only another LogInfoContainerProxy can compare equal. Two disposed wrappers both have zero
    /// handles and therefore compare equal.
    /// </summary>
    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is LogInfoContainerProxy) {
        LogInfoContainerProxy other = (LogInfoContainerProxy)obj;
        equal = (other.swigCPtr.Handle == this.swigCPtr.Handle);
      }
      return equal;
    }

    /// <summary>
    /// Truncates the 64-bit address to its low 32 bits, which keeps equal handles giving equal hash
    /// codes.
    /// </summary>
    public override int GetHashCode() {
      return (int)swigCPtr.Handle.ToInt64();
    }

    /// <summary>
    /// Builds a container from a LogInfoVector. A null argument is passed to native code as a zero
    /// pointer through GetCPtr.
    /// </summary>
    public LogInfoContainerProxy(LogInfoVector observations) : this(NativeBindings.new_LogInfoContainerProxy__SWIG_0(LogInfoVector.GetCPtr(observations)), true) {
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

    public LogInfoContainerProxy() : this(NativeBindings.new_LogInfoContainerProxy__SWIG_1(), true) {
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

    /// <summary>
    /// Returns an owning wrapper, so the caller should dispose the returned vector. Each call makes
    /// a new wrapper around whatever pointer the native accessor returns.
    /// </summary>
    public LogInfoVector getLogInfoList() {
      LogInfoVector ret = new LogInfoVector(NativeBindings.LogInfoContainerProxy_getLogInfoList(swigCPtr), true);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    /// <summary>
    /// Copy construction: the new wrapper owns its own native object, separate from copyMe's, so
    /// disposing one does not delete the other.
    /// </summary>
    public LogInfoContainerProxy(LogInfoContainerProxy copyMe) : this(NativeBindings.new_LogInfoContainerProxy__SWIG_2(LogInfoContainerProxy.GetCPtr(copyMe)), true) {
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

  }
    
    /// <summary>
    /// Same layout as LinkParameterTypeVector, but the items are wrapped native objects instead of
    /// enum values.
    /// </summary>
    public class LogInfoContainerVector : System.Collections.Generic.IEnumerable<LogInfoContainerProxy>, System.Collections.IEnumerable {
    private HandleRef swigCPtr;
    protected bool swigCMemOwn;
    
    internal LogInfoContainerVector(IntPtr cPtr, bool cMemoryOwn) {
      swigCMemOwn = cMemoryOwn;
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef GetCPtr(LogInfoContainerVector obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    ~LogInfoContainerVector() {
      Dispose();
    }

    public virtual void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          if(swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_LogInfoContainerVector(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
      }
    }

    public LogInfoContainerProxy this[int index] {
      get {
        return getitem(index);
      }
    }

    public int Count {
      get {
        return (int)size();
      }
    }

    System.Collections.Generic.IEnumerator<LogInfoContainerProxy> System.Collections.Generic.IEnumerable<LogInfoContainerProxy>.GetEnumerator() {
      return new LogInfoContainerVectorEnumerator(this);
    }
    
    System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
      return new LogInfoContainerVectorEnumerator(this);
    }
    
    public LogInfoContainerVectorEnumerator GetEnumerator() {
      return new LogInfoContainerVectorEnumerator(this);
    }
    
    // Type-safe enumerator
    public sealed class LogInfoContainerVectorEnumerator : System.Collections.Generic.IEnumerator<LogInfoContainerProxy>
    , System.Collections.IEnumerator
    {
      private LogInfoContainerVector collectionRef;
      private int currentIndex;
      private object currentObject;
      
      public LogInfoContainerVectorEnumerator(LogInfoContainerVector collection) {
        collectionRef = collection;
        currentIndex = -1;
        currentObject = null;
      }

      // Type-safe iterator Current
      public LogInfoContainerProxy Current {
        get {
          if (currentIndex == -1)
            throw new System.InvalidOperationException("Enumeration not started.");
          if (currentIndex > collectionRef.Count - 1)
            throw new System.InvalidOperationException("Enumeration finished.");
          return (LogInfoContainerProxy)currentObject;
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
      uint ret = NativeBindings.LogInfoContainerVector_size(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    public LogInfoContainerProxy getitem(int index) {
      IntPtr cPtr = NativeBindings.LogInfoContainerVector_getitem(swigCPtr, index);
      // Items come back as non-owning wrappers, so disposing an item never deletes it through this
      // wrapper. A zero pointer becomes null before the exception check runs.
      LogInfoContainerProxy ret = (cPtr == IntPtr.Zero) ? null : new LogInfoContainerProxy(cPtr, false);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    /// <summary>
    /// Creates an empty native vector owned by this wrapper. Any native error is rethrown after the
    /// handle is stored.
    /// </summary>
    public LogInfoContainerVector() : this(NativeBindings.new_LogInfoContainerVector(), true) {
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

  }
    
    /// <summary>
    /// Wraps a native update built from a log info container and gives access to that container.
    /// </summary>
    public class LogInfoUpdateProxy : IDisposable {
    private System.Runtime.InteropServices.HandleRef swigCPtr;
    protected bool swigCMemOwn;

    internal LogInfoUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
      swigCMemOwn = cMemoryOwn;
      swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
    }

    internal static HandleRef GetCPtr(LogInfoUpdateProxy obj) {
      return (obj == null) ? new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    ~LogInfoUpdateProxy() {
      Dispose();
    }

    public virtual void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          if(swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_LogInfoUpdateProxy(swigCPtr);
          }
          swigCPtr = new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
      }
    }

    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is LogInfoUpdateProxy) {
        LogInfoUpdateProxy other = (LogInfoUpdateProxy)obj;
        equal = (other.swigCPtr.Handle == this.swigCPtr.Handle);
      }
      return equal;
    }

    public override int GetHashCode() {
      return (int)swigCPtr.Handle.ToInt64();
    }

    /// <summary>
    /// The container is passed by pointer only; the managed container wrapper keeps its own
    /// ownership flag unchanged.
    /// </summary>
    public LogInfoUpdateProxy(LogInfoContainerProxy observations) : this(NativeBindings.new_LogInfoUpdateProxy(LogInfoContainerProxy.GetCPtr(observations)), true) {
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }
    
    /// <summary>
    /// Wraps the returned pointer as non-owning and does not test it for zero. Disposing the result
    /// therefore frees nothing, and the native container is not released through this wrapper.
    /// </summary>
    public LogInfoContainerProxy getLogInfoContainer() {
      LogInfoContainerProxy ret = new LogInfoContainerProxy(NativeBindings.LogInfoUpdateProxy_getLogInfoContainer(swigCPtr), false);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
  }
}
    
    /// <summary>
    /// Sequence of ILogInfoProxy items with the same access and enumeration pattern as the other
    /// vectors. getLogInfoList returns it as an owning wrapper.
    /// </summary>
    public class LogInfoVector : System.Collections.Generic.IEnumerable<ILogInfoProxy>, System.Collections.IEnumerable {
    private HandleRef swigCPtr;
    protected bool swigCMemOwn;
    
    internal LogInfoVector(IntPtr cPtr, bool cMemoryOwn) {
      swigCMemOwn = cMemoryOwn;
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef GetCPtr(LogInfoVector obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    ~LogInfoVector() {
      Dispose();
    }

    public virtual void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          if(swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_LogInfoVector(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
      }
    }

    public ILogInfoProxy this[int index] {
      get {
        return getitem(index);
      }
    }

    public int Count {
      get {
        return (int)size();
      }
    }

    System.Collections.Generic.IEnumerator<ILogInfoProxy> System.Collections.Generic.IEnumerable<ILogInfoProxy>.GetEnumerator() {
      return new LogInfoVectorEnumerator(this);
    }
    
    System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
      return new LogInfoVectorEnumerator(this);
    }
    
    public LogInfoVectorEnumerator GetEnumerator() {
      return new LogInfoVectorEnumerator(this);
    }
    
    // Type-safe enumerator
    public sealed class LogInfoVectorEnumerator : System.Collections.Generic.IEnumerator<ILogInfoProxy>
    , System.Collections.IEnumerator
    {
      private LogInfoVector collectionRef;
      private int currentIndex;
      private object currentObject;
      
      public LogInfoVectorEnumerator(LogInfoVector collection) {
        collectionRef = collection;
        currentIndex = -1;
        currentObject = null;
      }

      // Type-safe iterator Current
      public ILogInfoProxy Current {
        get {
          if (currentIndex == -1)
            throw new System.InvalidOperationException("Enumeration not started.");
          if (currentIndex > collectionRef.Count - 1)
            throw new System.InvalidOperationException("Enumeration finished.");
          return (ILogInfoProxy)currentObject;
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
      uint ret = NativeBindings.LogInfoVector_size(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    /// <summary>
    /// Each indexer access makes a new wrapper object, so two reads of the same index give distinct
    /// managed instances over the same native item.
    /// </summary>
    public ILogInfoProxy getitem(int index) {
      IntPtr cPtr = NativeBindings.LogInfoVector_getitem(swigCPtr, index);
      // A zero native pointer gives null, so enumeration can yield null entries. Non-zero items
      // are wrapped without ownership.
      ILogInfoProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogInfoProxy(cPtr, false);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    /// <summary>
    /// The default constructor makes an empty, owned native vector that can be passed to the
    /// LogInfoContainerProxy constructor.
    /// </summary>
    public LogInfoVector() : this(NativeBindings.new_LogInfoVector(), true) {
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

  }
}
