/*
 * Exposes a native vector of IDisplayElementProxy values as a managed IList, forwarding every read
 * and write through NativeBindings. Each instance holds a handle to the native vector plus an
 * ownership flag, and only owning instances delete the native storage when disposed or finalized.
 * Elements are wrapped in non-owning IDisplayElementProxy objects on each read, so each read
 * creates a new wrapper. After every native call the code checks NativeBindings.PendingException
 * and rethrows it. The nested enumerator records the count when it is created and stops once the
 * count changes.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper
{
	using System;
	using System.Runtime.InteropServices;
	using TotalStationCalibration;
	
	public class DisplayElementVector : System.IDisposable, System.Collections.IEnumerable, System.Collections.Generic.IList<IDisplayElementProxy>, System.Collections.Generic.ICollection<IDisplayElementProxy>, System.Collections.Generic.IEnumerable<IDisplayElementProxy>
	{
		/// <summary>
		/// Native vector handle; HandleRef keeps this wrapper reachable while the handle is passed
		/// to a native call. It is zeroed by Dispose, so later calls pass a null pointer.
		/// </summary>
		private HandleRef swigCPtr;
		/// <summary>
		/// True only when this instance must delete the native vector; the public constructors,
		/// GetRange and Repeat create owning instances.
		/// </summary>
		protected bool swigCMemOwn;
		
		/// <summary>
		/// Wraps an existing native pointer without copying it; cMemoryOwn decides whether Dispose
		/// deletes it.
		/// </summary>
		internal DisplayElementVector(IntPtr cPtr, bool cMemoryOwn)
		{
			swigCMemOwn = cMemoryOwn;
			swigCPtr = new HandleRef(this, cPtr);
		}
		
		/// <summary>
		/// A null wrapper maps to a zero handle, so passing a null vector reaches native code as a
		/// null pointer instead of throwing here.
		/// </summary>
		internal static HandleRef GetCPtr(DisplayElementVector obj)
		{
			return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
		}
		
		~DisplayElementVector()
		{
			Dispose();
		}
		
		/// <summary>
		/// The flag is cleared before the delete call, so a second Dispose or the finalizer never
		/// deletes twice. The handle is zeroed even for non-owning wrappers.
		/// </summary>
		public virtual void Dispose()
		{
			lock(this)
			{
				if (swigCPtr.Handle != IntPtr.Zero)
				{
					if (swigCMemOwn)
					{
						swigCMemOwn = false;
						NativeBindings.CSharp_delete_DisplayElementVector(swigCPtr);
					}
					swigCPtr = new HandleRef(null, IntPtr.Zero);
				}
				GC.SuppressFinalize(this);
			}
		}
		
		/// <summary>
		/// this() allocates the native vector before the null check runs. foreach casts each
		/// element to IDisplayElementProxy, so other element types throw InvalidCastException.
		/// Elements are added one native call at a time.
		/// </summary>
		public DisplayElementVector(System.Collections.ICollection c):this()
		{
			if (c == null)
				throw new System.ArgumentNullException("c");
			foreach (IDisplayElementProxy element in c)
				Add(element);
		}
		public bool IsFixedSize
		{
			get
			{
				return false;
			}
			
		}
		public bool IsReadOnly
		{
			get
			{
				return false;
			}
			
		}
		/// <summary>
		/// Each get builds a new non-owning proxy around the native element, so two reads of one
		/// index give distinct wrapper objects.
		/// </summary>
		public IDisplayElementProxy this[int index]
		{
			get
			{
				return getitem(index);
			}
			set
			{
				setitem(index, value);
			}
		}
		/// <summary>
		/// The setter compares an int with a uint, which widens both to long. With size 5, setting
		/// 3 or -1 throws, while setting 10 calls reserve(10). The uint cast is therefore never
		/// applied to a negative value.
		/// </summary>
		public int Capacity
		{
			get
			{
				return (int) capacity();
			}
			set
			{
				if (value < size())
					throw new System.ArgumentOutOfRangeException("Capacity");
				reserve((uint) value);
			}
			
		}
		/// <summary>
		/// The native size is a uint cast to int for the collection interfaces.
		/// </summary>
		public int Count
		{
			get
			{
				return (int) size();
			}
			
		}
		public bool IsSynchronized
		{
			get
			{
				return false;
			}
			
		}
		public void  CopyTo(IDisplayElementProxy[] array)
		{
			CopyTo(0, array, 0, this.Count);
		}
		public void  CopyTo(IDisplayElementProxy[] array, int arrayIndex)
		{
			CopyTo(0, array, arrayIndex, this.Count);
		}
		/// <summary>
		/// All arguments are checked before any element is copied, so a failed call leaves the
		/// array untouched. Example: with Count 4, index 2 and count 3, 2 + 3 = 5 &gt; 4 throws
		/// ArgumentException.
		/// </summary>
		public void  CopyTo(int index, IDisplayElementProxy[] array, int arrayIndex, int count)
		{
			if (array == null)
				throw new System.ArgumentNullException("array");
			if (index < 0)
				throw new System.ArgumentOutOfRangeException("index", "Value is less than zero");
			if (arrayIndex < 0)
				throw new System.ArgumentOutOfRangeException("arrayIndex", "Value is less than zero");
			if (count < 0)
				throw new System.ArgumentOutOfRangeException("count", "Value is less than zero");
			if (array.Rank > 1)
				throw new System.ArgumentException("Multi dimensional array.", "array");
			if (index + count > this.Count || arrayIndex + count > array.Length)
				throw new System.ArgumentException("Number of elements to copy is too large.");
			// Reads go through getitemcopy rather than the indexer's getitem.
			for (int i = 0; i < count; i++)
				array.SetValue(getitemcopy(index + i), arrayIndex + i);
		}
		System.Collections.Generic.IEnumerator<IDisplayElementProxy> System.Collections.Generic.IEnumerable<IDisplayElementProxy>.GetEnumerator()
		{
			return new DisplayElementVectorEnumerator(this);
		}
		System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
		{
			return new DisplayElementVectorEnumerator(this);
		}
		/// <summary>
		/// Public method returning the concrete type, so foreach on a DisplayElementVector binds
		/// here instead of the interface versions.
		/// </summary>
		public DisplayElementVectorEnumerator GetEnumerator()
		{
			return new DisplayElementVectorEnumerator(this);
		}
		
		// Type-safe enumerator
		/// Note that the IEnumerator documentation requires an InvalidOperationException to be thrown
		/// whenever the collection is modified. This has been done for changes in the size of the
		/// collection but not when one of the elements of the collection is modified as it is a bit
		/// tricky to detect unmanaged code that modifies the collection under our feet.
		public sealed class DisplayElementVectorEnumerator : System.Collections.IEnumerator, System.Collections.Generic.IEnumerator<IDisplayElementProxy>
		{
			private DisplayElementVector collectionRef;
			private int currentIndex;
			private object currentObject;
			/// <summary>
			/// Count captured at construction; MoveNext compares against it to detect adds and
			/// removes.
			/// </summary>
			private int currentSize;
			
			public DisplayElementVectorEnumerator(DisplayElementVector collection)
			{
				collectionRef = collection;
				currentIndex = - 1;
				currentObject = null;
				currentSize = collectionRef.Count;
			}
			
			// Type-safe iterator Current
			public IDisplayElementProxy Current
			{
				get
				{
					if (currentIndex == - 1)
						throw new System.InvalidOperationException("Enumeration not started.");
					if (currentIndex > currentSize - 1)
						throw new System.InvalidOperationException("Enumeration finished.");
					if (currentObject == null)
						throw new System.InvalidOperationException("Collection modified.");
					return (IDisplayElementProxy) currentObject;
				}
				
			}
			// Type-unsafe IEnumerator.Current
			object System.Collections.IEnumerator.Current
			{
				get
				{
					return Current;
				}
				
			}
			
			/// <summary>
			/// Example: with 3 elements, three calls return true and load indexes 0 to 2. A fourth
			/// call returns false and nulls currentObject. If an Add makes the count 4 mid-loop,
			/// the size check fails at once.
			/// </summary>
			public bool MoveNext()
			{
				int size = collectionRef.Count;
				bool moveOkay = (currentIndex + 1 < size) && (size == currentSize);
				if (moveOkay)
				{
					currentIndex++;
					currentObject = collectionRef[currentIndex];
				}
				else
					currentObject = null;
				return moveOkay;
			}
			
			/// <summary>
			/// The position is reset before the size check, so even when this throws, the
			/// enumerator is back at the start.
			/// </summary>
			public void  Reset()
			{
				currentIndex = - 1;
				currentObject = null;
				if (collectionRef.Count != currentSize)
				{
					throw new System.InvalidOperationException("Collection modified.");
				}
			}
			/// <summary>
			/// Only clears the enumerator's position; the collection and its native vector are left
			/// alone.
			/// </summary>
			public void Dispose()
			{
				currentIndex = -1;
				currentObject = null;
			}
		}
		
		// Public helper methods
		public void Clear()
		{
			// Each native call is followed by this check so an error recorded in
			// NativeBindings.PendingException during the call is thrown here as a managed
			// exception; without it the call would look successful.
			NativeBindings.CSharp_DisplayElementVector_Clear(swigCPtr);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		public void Add(IDisplayElementProxy x)
		{
			NativeBindings.CSharp_DisplayElementVector_Add(swigCPtr, IDisplayElementProxy.GetCPtr(x));
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		/// <summary>
		/// Private; callers use Count, which casts this to int.
		/// </summary>
		private uint size()
		{
			uint ret = NativeBindings.CSharp_DisplayElementVector_size(swigCPtr);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
			return ret;
		}
		
		private uint capacity()
		{
			uint ret = NativeBindings.CSharp_DisplayElementVector_capacity(swigCPtr);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
			return ret;
		}
		
		private void  reserve(uint n)
		{
			NativeBindings.CSharp_DisplayElementVector_reserve(swigCPtr, n);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		public DisplayElementVector()
			: this(NativeBindings.CSharp_new_DisplayElementVector__SWIG_0(), true)
		{
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		/// <summary>
		/// A null other is passed as a zero handle through GetCPtr.
		/// </summary>
		public DisplayElementVector(DisplayElementVector other)
			: this(NativeBindings.CSharp_new_DisplayElementVector__SWIG_1(DisplayElementVector.GetCPtr(other)), true)
		{
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		public DisplayElementVector(int capacity)
			: this(NativeBindings.CSharp_new_DisplayElementVector__SWIG_2(capacity), true)
		{
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		/// <summary>
		/// A zero pointer becomes null. The proxy is built before the pending-exception check, so
		/// on error it is simply dropped.
		/// </summary>
		private IDisplayElementProxy getitemcopy(int index)
		{
			IntPtr cPtr = NativeBindings.CSharp_DisplayElementVector_getitemcopy(swigCPtr, index);
			IDisplayElementProxy ret = (cPtr == IntPtr.Zero) ? null : new IDisplayElementProxy(cPtr, false);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
			return ret;
		}
		
		private IDisplayElementProxy  getitem(int index)
		{
			IntPtr cPtr = NativeBindings.CSharp_DisplayElementVector_getitem(swigCPtr, index);
			IDisplayElementProxy ret = (cPtr == IntPtr.Zero) ? null : new IDisplayElementProxy(cPtr, false);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
			return ret;
		}
		
		private void  setitem(int index, IDisplayElementProxy val)
		{
			NativeBindings.CSharp_DisplayElementVector_setitem(swigCPtr, index, IDisplayElementProxy.GetCPtr(val));
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		/// <summary>
		/// values is passed by handle, so the whole range is appended in one native call rather
		/// than element by element.
		/// </summary>
		public void  AddRange(DisplayElementVector values)
		{
			NativeBindings.CSharp_DisplayElementVector_AddRange(swigCPtr, DisplayElementVector.GetCPtr(values));
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		/// <summary>
		/// The result owns its native vector, so the caller should Dispose it; a zero pointer gives
		/// null.
		/// </summary>
		public DisplayElementVector GetRange(int index, int count)
		{
			IntPtr cPtr = NativeBindings.CSharp_DisplayElementVector_GetRange(swigCPtr, index, count);
			DisplayElementVector ret = (cPtr == IntPtr.Zero) ? null : new DisplayElementVector(cPtr, true);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
			return ret;
		}
		
		public void  Insert(int index, IDisplayElementProxy x)
		{
			NativeBindings.CSharp_DisplayElementVector_Insert(swigCPtr, index, IDisplayElementProxy.GetCPtr(x));
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		public void  InsertRange(int index, DisplayElementVector values)
		{
			NativeBindings.CSharp_DisplayElementVector_InsertRange(swigCPtr, index, DisplayElementVector.GetCPtr(values));
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		public void  RemoveAt(int index)
		{
			NativeBindings.CSharp_DisplayElementVector_RemoveAt(swigCPtr, index);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		public void  RemoveRange(int index, int count)
		{
			NativeBindings.CSharp_DisplayElementVector_RemoveRange(swigCPtr, index, count);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		/// <summary>
		/// Static, and like GetRange returns an owning vector that the caller must dispose.
		/// </summary>
		public static DisplayElementVector Repeat(IDisplayElementProxy value, int count)
		{
			IntPtr cPtr = NativeBindings.CSharp_DisplayElementVector_Repeat(IDisplayElementProxy.GetCPtr(value), count);
			DisplayElementVector ret = (cPtr == IntPtr.Zero) ? null : new DisplayElementVector(cPtr, true);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
			return ret;
		}
		
		public void  Reverse()
		{
			NativeBindings.CSharp_DisplayElementVector_Reverse__SWIG_0(swigCPtr);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		public void  Reverse(int index, int count)
		{
			NativeBindings.CSharp_DisplayElementVector_Reverse__SWIG_1(swigCPtr, index, count);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		public void  SetRange(int index, DisplayElementVector values)
		{
			NativeBindings.CSharp_DisplayElementVector_SetRange(swigCPtr, index, DisplayElementVector.GetCPtr(values));
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
		
		public bool Contains(IDisplayElementProxy value)
		{
			bool ret = NativeBindings.CSharp_DisplayElementVector_Contains(swigCPtr, IDisplayElementProxy.GetCPtr(value));
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
			return ret;
		}
		
		/// <summary>
		/// The native result is returned unchanged; the wrapper adds no not-found mapping of its
		/// own.
		/// </summary>
		public int IndexOf(IDisplayElementProxy value)
		{
			int ret = NativeBindings.CSharp_DisplayElementVector_IndexOf(swigCPtr, IDisplayElementProxy.GetCPtr(value));
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
			return ret;
		}
		
		public int LastIndexOf(IDisplayElementProxy value)
		{
			int ret = NativeBindings.CSharp_DisplayElementVector_LastIndexOf(swigCPtr, IDisplayElementProxy.GetCPtr(value));
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
			return ret;
		}
		
		public bool Remove(IDisplayElementProxy value)
		{
			bool ret = NativeBindings.CSharp_DisplayElementVector_Remove(swigCPtr, IDisplayElementProxy.GetCPtr(value));
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
			return ret;
		}
	}
}
