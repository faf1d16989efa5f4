using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
  using System.Collections;
  using System.Collections.Generic;



  /// <summary>
  /// Managed list of connection parameters backed by a native vector.
  /// </summary>
  public class IConnectionParameterVector : global::System.IDisposable, global::System.Collections.IEnumerable
    , IList<IConnectionParameterProxy>
  {
    /// <summary>
    /// Wrapping the pointer in a HandleRef keeps this wrapper reachable during each native call, so
    /// the finalizer cannot free the vector while a call is still using it.
    /// </summary>
    private HandleRef swigCPtr;
    /// <summary>
    /// Whether this instance owns the native memory.
    /// </summary>
    protected bool swigCMemOwn;

    /// <summary>
    /// IConnectionParameterVector.
    /// </summary>
    /// <param name="cPtr"> pointer.</param>
    /// <param name="cMemoryOwn">whether the native memory is owned.</param>
    public IConnectionParameterVector(global::System.IntPtr cPtr, bool cMemoryOwn)
    {
      // Only an owning instance deletes the native vector; wrappers made with cMemoryOwn false
      // leave the memory to whoever does own it.
      swigCMemOwn = cMemoryOwn;
      swigCPtr = new HandleRef(this, cPtr);
    }

    /// <summary>
    /// Gets the pointer.
    /// </summary>
    /// <param name="obj">IConnectionParameterVector.</param>
    /// <returns>HandleRef</returns>
    public static global::System.Runtime.InteropServices.HandleRef getCPtr(IConnectionParameterVector obj)
    {
      // A null vector maps to a zero pointer, so native calls such as AddRange and the copy
      // constructor receive a null handle rather than a NullReferenceException here.
      return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
    }

    /// <summary>
    /// Finalizes a <see cref="IConnectionParameterVector"/> instance.
    /// </summary>
    ~IConnectionParameterVector()
    {
      // The finalizer releases the native vector only if it was never disposed, and only when this
      // instance owns it.
      Dispose();
    }

    /// <summary>
    /// Disposes object.
    /// </summary>
    public virtual void Dispose()
    {
      // Dispose can run from the finalizer thread and from user code at once, so the lock keeps
      // the owned native vector from being deleted twice.
      lock (this)
      {
        if (swigCPtr.Handle != global::System.IntPtr.Zero)
        {
          if (swigCMemOwn)
          {
            // The owner flag is cleared before the native delete, so a second Dispose never frees
            // the same memory again even if the delete call throws.
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_IConnectionParameterVector(swigCPtr);
          }

          // The handle is zeroed whether or not this instance owned the memory; a later call
          // through this wrapper then passes a null pointer instead of one that may be freed.
          swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
        }

        // Suppressing finalization after an explicit Dispose stops the finalizer from running it a
        // second time; when the finalizer itself is the caller this has no further effect.
        global::System.GC.SuppressFinalize(this);
      }
    }
    /// <summary>
    /// Specialized constructor for use from ICollection.
    /// </summary>
    /// <param name="c">The collection.</param>
    public IConnectionParameterVector(global::System.Collections.ICollection c) : this()
    {
      if (c == null)
        throw new global::System.ArgumentNullException("c");
      // Each element is cast to IConnectionParameterProxy, so an item of any other type throws
      // InvalidCastException partway through, leaving the elements added so far in place.
      foreach (IConnectionParameterProxy element in c)
        this.Add(element);
    }

    /// <summary>
    /// Gets a value indicating whether this instance is fixed size.
    /// </summary>
    /// <value><c>true</c> if this instance is fixed size; otherwise, <c>false</c>.</value>
    public bool IsFixedSize
    {
      get
      {
        return false;
      }
    }

    /// <summary>
    /// Gets a value indicating whether this instance is read only.
    /// </summary>
    /// <value><c>true</c> if this instance is read only; otherwise, <c>false</c>.</value>
    public bool IsReadOnly
    {
      get
      {
        return false;
      }
    }

    /// <summary>
    /// Gets or sets the at the specified index.
    /// </summary>
    /// <value>The at the specified index.</value>
    /// <param name="index">The index.</param>
    public IConnectionParameterProxy this[int index] {
      get {
        return getitem(index);
      }
      set {
        setitem(index, value);
      }
    }

    /// <summary>
    /// Gets or sets the capacity.
    /// </summary>
    /// <value>The capacity.</value>
    /// <exception cref="System.ArgumentOutOfRangeException">Capacity</exception>
    public int Capacity {
      get {
        // The native sizes are unsigned and cast to int here; the values are assumed to stay
        // within the int range.
        return (int) capacity();
      }
      set {
        // Capacity cannot drop below the current count; for example, with 5 elements, setting 3
        // throws while setting 8 reserves room for 8.
        if (value < size())
          throw new global::System.ArgumentOutOfRangeException("Capacity");
        // After the check above, value is at least size() and so never negative, which makes the
        // cast to uint safe.
        reserve((uint)value);
      }
    }

    /// <summary>
    /// Gets the count.
    /// </summary>
    /// <value>The count.</value>
    public int Count {
      get {
        return (int) size();
      }
    }


    /// <summary>
    /// Gets a value indicating whether this instance is synchronized.
    /// </summary>
    /// <value><c>true</c> if this instance is synchronized; otherwise, <c>false</c>.</value>
    public bool IsSynchronized {
      get {
        return false;
      }
    }

    /// <summary>
    /// Copies to.
    /// </summary>
    /// <param name="array">The array.</param>
    public void CopyTo(IConnectionParameterProxy[] array)
    {
      // Copies the whole vector into the array starting at position 0, so the array must be at
      // least Count long.
      CopyTo(0, array, 0, this.Count);
    }

    /// <summary>
    /// Copies to.
    /// </summary>
    /// <param name="array">The array.</param>
    /// <param name="arrayIndex">Index of the array.</param>
    public void CopyTo(IConnectionParameterProxy[] array, int arrayIndex)
    {
      CopyTo(0, array, arrayIndex, this.Count);
    }

    /// <summary>
    /// Copies to.
    /// </summary>
    /// <param name="index">The index.</param>
    /// <param name="array">The array.</param>
    /// <param name="arrayIndex">Index of the array.</param>
    /// <param name="count">The count.</param>
    /// <exception cref="System.ArgumentNullException">array</exception>
    /// <exception cref="System.ArgumentOutOfRangeException">index</exception>
    /// <exception cref="System.ArgumentOutOfRangeException">arrayIndex</exception>
    /// <exception cref="System.ArgumentOutOfRangeException">count</exception>
    /// <exception cref="System.ArgumentException">Multi dimensional array.;array</exception>
    /// <exception cref="System.ArgumentException">Number of elements to copy is too large.</exception>
    public void CopyTo(int index, IConnectionParameterProxy[] array, int arrayIndex, int count)
    {
      if (array == null)
        throw new global::System.ArgumentNullException("array");
      if (index < 0)
        throw new global::System.ArgumentOutOfRangeException("index", "Value is less than zero");
      if (arrayIndex < 0)
        throw new global::System.ArgumentOutOfRangeException("arrayIndex", "Value is less than zero");
      if (count < 0)
        throw new global::System.ArgumentOutOfRangeException("count", "Value is less than zero");
      if (array.Rank > 1)
        throw new global::System.ArgumentException("Multi dimensional array.", "array");
      // The sum checks ensure the source and destination ranges both fit; for example, with index
      // 2, count 3 and Count 4 the check throws, because 2+3 > 4.
      if (index+count > this.Count || arrayIndex+count > array.Length)
        throw new global::System.ArgumentException("Number of elements to copy is too large.");
      for (int i=0; i<count; i++)
        array.SetValue(getitemcopy(index+i), arrayIndex+i);
    }

    IEnumerator<IConnectionParameterProxy> System.Collections.Generic.IEnumerable<IConnectionParameterProxy>.GetEnumerator()
    {
      return new IConnectionParameterVectorEnumerator(this);
    }

    IEnumerator IEnumerable.GetEnumerator()
    {
      return new IConnectionParameterVectorEnumerator(this);
    }

    /// <summary>
    /// Gets the enumerator.
    /// </summary>
    public IConnectionParameterVectorEnumerator GetEnumerator() {
      return new IConnectionParameterVectorEnumerator(this);
    }

    // Type-safe enumerator
    /// <summary>
    /// Note that the IEnumerator documentation requires an InvalidOperationException
    /// to be thrown whenever the collection is modified. This has been done for changes
    /// in the size of the collection but not when one of the elements of the collection is
    /// modified as it is a bit tricky to detect unmanaged code that modifies the collection under enumeration.
    /// </summary>
    public sealed class IConnectionParameterVectorEnumerator : IEnumerator, IEnumerator<IConnectionParameterProxy>
    {
      private IConnectionParameterVector collectionRef;
      private int currentIndex;
      private object currentObject;
      private int currentSize;

      /// <summary>
      /// Initializes a new instance of the <see cref="IConnectionParameterVectorEnumerator"/> class.
      /// </summary>
      /// <param name="collection">The collection.</param>
      public IConnectionParameterVectorEnumerator(IConnectionParameterVector collection) {
        collectionRef = collection;
        currentIndex = -1;
        currentObject = null;
        // The enumerator records the count at creation; MoveNext stops if the size later changes,
        // but replacing an element in place goes undetected.
        currentSize = collectionRef.Count;
      }

      // Type-safe iterator Current
      /// <summary>
      /// Gets the current.
      /// </summary>
      /// <value>The current.</value>
      /// <exception cref="System.InvalidOperationException">
      /// Enumeration not started.
      /// or
      /// Enumeration finished.
      /// or
      /// Collection modified.
      /// </exception>
      public IConnectionParameterProxy Current {
        get {
          if (currentIndex == -1)
            throw new global::System.InvalidOperationException("Enumeration not started.");
          // With a size of 3, an index above 2 counts as finished; this test comes before the null
          // test, so running past the end is reported as finished, not modified.
          if (currentIndex > currentSize - 1)
            throw new global::System.InvalidOperationException("Enumeration finished.");
          // A null stored element also trips this check, because getitem returns null for a zero
          // pointer.
          if (currentObject == null)
            throw new global::System.InvalidOperationException("Collection modified.");
          return (IConnectionParameterProxy)currentObject;
        }
      }

      // Type-unsafe IEnumerator.Current
      object IEnumerator.Current {
        get {
          return Current;
        }
      }

      /// <summary>
      /// Moves the next element in the enumeration, returning true if the move is successful.
      /// </summary>
      /// <returns> true if the move is successful.</returns>
      public bool MoveNext()
      {
        int size = collectionRef.Count;
        // Enumeration ends either at the end of the vector or as soon as the count differs from
        // the one recorded at start; both cases return false.
        bool moveOkay = (currentIndex+1 < size) && (size == currentSize);
        if (moveOkay) {
          currentIndex++;
          currentObject = collectionRef[currentIndex];
        } else {
          // A null currentObject after a failed move makes Current throw "Collection modified."
          // when the count changed and the index is still in range.
          currentObject = null;
        }
        return moveOkay;
      }

      public void Reset() {
        currentIndex = -1;
        currentObject = null;
        if (collectionRef.Count != currentSize) {
          throw new InvalidOperationException("Collection modified.");
        }
      }

      /// <summary>
      /// Disposes this instance.
      /// </summary>
      public void Dispose() {
        // Dispose resets the enumerator to its not-started state and does not touch the vector.
        currentIndex = -1;
        currentObject = null;
      }
    }

    /// <summary>
    /// Clears this instance.
    /// </summary>
    public void Clear() {
      BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_Clear(swigCPtr);
      // Each native call records any error as a pending exception rather than throwing across the
      // native boundary; it has to be checked right after the call, or it stays pending and can be
      // thrown by some later, unrelated call.
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    /// <summary>
    /// Adds the specified x.
    /// </summary>
    /// <param name="x">The x.</param>
    public void Add(IConnectionParameterProxy x) {
      // A null x is passed to native code as a zero pointer; how it is handled is left to the
      // native side.
      BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_Add(swigCPtr, IConnectionParameterProxy.getCPtr(x));
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    private uint size() {
      uint ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_size(swigCPtr);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    private uint capacity() {
      uint ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_capacity(swigCPtr);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    private void reserve(uint n) {
      BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_reserve(swigCPtr, n);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="IConnectionParameterVector"/> class.
    /// </summary>
    public IConnectionParameterVector() : this(BrimetoBrasatecCommonPINVOKE.new_IConnectionParameterVector__SWIG_0(), true) {
      // The pending check runs after the chained constructor has already stored the pointer, so
      // when an error is thrown the finalizer still releases whatever pointer was returned.
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="IConnectionParameterVector"/> class.
    /// </summary>
    /// <param name="other">The other.</param>
    public IConnectionParameterVector(IConnectionParameterVector other) : this(BrimetoBrasatecCommonPINVOKE.new_IConnectionParameterVector__SWIG_1(IConnectionParameterVector.getCPtr(other)), true) {
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="IConnectionParameterVector"/> class.
    /// </summary>
    /// <param name="capacity">The capacity.</param>
    public IConnectionParameterVector(int capacity) : this(BrimetoBrasatecCommonPINVOKE.new_IConnectionParameterVector__SWIG_2(capacity), true) {
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    private IConnectionParameterProxy getitemcopy(int index) {
      global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_getitemcopy(swigCPtr, index);
      // The element proxy is made with cMemoryOwn false, so disposing it never frees the element;
      // it stays valid only while the vector holds that element.
      IConnectionParameterProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterProxy(cPtr, false);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    private IConnectionParameterProxy getitem(int index) {
      global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_getitem(swigCPtr, index);
      // Like getitemcopy, this returns a non-owning proxy; a zero pointer becomes null rather than
      // a wrapper around a null handle.
      IConnectionParameterProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterProxy(cPtr, false);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    private void setitem(int index, IConnectionParameterProxy val) {
      BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_setitem(swigCPtr, index, IConnectionParameterProxy.getCPtr(val));
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }


    /// <summary>
    /// Adds the range.
    /// </summary>
    /// <param name="values">The values.</param>
    public void AddRange(IConnectionParameterVector values) {
      BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_AddRange(swigCPtr, IConnectionParameterVector.getCPtr(values));
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    /// <summary>
    /// Returns a new vector holding the given range.
    /// </summary>
    /// <param name="index">The index.</param>
    /// <param name="count">The count.</param>
    public IConnectionParameterVector GetRange(int index, int count) {
      global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_GetRange(swigCPtr, index, count);
      // GetRange returns a new native vector that this side owns, so the caller must dispose the
      // result to free it.
      IConnectionParameterVector ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterVector(cPtr, true);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    /// <summary>
    /// Inserts the specified index.
    /// </summary>
    /// <param name="index">The index.</param>
    /// <param name="x">The x.</param>
    public void Insert(int index, IConnectionParameterProxy x) {
      BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_Insert(swigCPtr, index, IConnectionParameterProxy.getCPtr(x));
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    /// <summary>
    /// Inserts the range.
    /// </summary>
    /// <param name="index">The index.</param>
    /// <param name="values">The values.</param>
    public void InsertRange(int index, IConnectionParameterVector values) {
      BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_InsertRange(swigCPtr, index, IConnectionParameterVector.getCPtr(values));
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    /// <summary>
    /// Removes at.
    /// </summary>
    /// <param name="index">The index.</param>
    public void RemoveAt(int index) {
      BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_RemoveAt(swigCPtr, index);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    /// <summary>
    /// Removes the range.
    /// </summary>
    /// <param name="index">The index.</param>
    /// <param name="count">The count.</param>
    public void RemoveRange(int index, int count) {
      BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_RemoveRange(swigCPtr, index, count);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    /// <summary>
    /// Create a new IConnectionParameterVector
    /// </summary>
    /// <param name="value">Instance of element to repeat</param>
    /// <param name="count">Number of times to repeat element</param>
    public static IConnectionParameterVector Repeat(IConnectionParameterProxy value, int count) {
      global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_Repeat(IConnectionParameterProxy.getCPtr(value), count);
      // The vector made by Repeat is owned by the returned wrapper, the same as with GetRange.
      IConnectionParameterVector ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterVector(cPtr, true);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    /// <summary>
    /// Reverses this instance.
    /// </summary>
    public void Reverse() {
      BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_Reverse__SWIG_0(swigCPtr);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    /// <summary>
    /// Reverses the specified index.
    /// </summary>
    /// <param name="index">The index.</param>
    /// <param name="count">The count.</param>
    public void Reverse(int index, int count) {
      BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_Reverse__SWIG_1(swigCPtr, index, count);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    /// <summary>
    /// Sets the range.
    /// </summary>
    /// <param name="index">The index.</param>
    /// <param name="values">The values.</param>
    public void SetRange(int index, IConnectionParameterVector values) {
      BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_SetRange(swigCPtr, index, IConnectionParameterVector.getCPtr(values));
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

    /// <summary>
    /// Determines whether [contains] [the specified value].
    /// </summary>
    /// <param name="value">The value.</param>
    /// <returns>
    ///   <c>true</c> if [contains] [the specified value]; otherwise, <c>false</c>.
    /// </returns>
    public bool Contains(IConnectionParameterProxy value) {
      bool ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_Contains(swigCPtr, IConnectionParameterProxy.getCPtr(value));
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    /// <summary>
    /// Indexes the of.
    /// </summary>
    /// <param name="value">The value.</param>
    public int IndexOf(IConnectionParameterProxy value) {
      // The index comes from the native side; whether a missing value gives -1 is decided there.
      int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_IndexOf(swigCPtr, IConnectionParameterProxy.getCPtr(value));
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    /// <summary>
    /// Lasts the index of.
    /// </summary>
    /// <param name="value">The value.</param>
    public int LastIndexOf(IConnectionParameterProxy value) {
      int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_LastIndexOf(swigCPtr, IConnectionParameterProxy.getCPtr(value));
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    /// <summary>
    /// Removes the specified value.
    /// </summary>
    /// <param name="value">The value.</param>
    public bool Remove(IConnectionParameterProxy value) {
      // Remove reports whether the native vector found and removed the value.
      bool ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterVector_Remove(swigCPtr, IConnectionParameterProxy.getCPtr(value));
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }
  }
}
