/*
 * Wraps a native vector of FocusModeProxy values as a read-only managed sequence that offers only
 * a count, index reads and enumeration. Reads go through NativeBindings, and each native call is
 * followed by the PendingException check. An instance deletes the native vector in Dispose only
 * when swigCMemOwn is true. The nested enumerator reads the live count on every step and never
 * detects changes.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper
{
	using System;
	using System.Runtime.InteropServices;
	using TotalStationCalibration;
	
	public class FocusModeVector : System.Collections.Generic.IEnumerable<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy>, System.Collections.IEnumerable
	{
		private HandleRef swigCPtr;
		protected bool swigCMemOwn;
		
		internal FocusModeVector(IntPtr cPtr, bool cMemoryOwn)
		{
			swigCMemOwn = cMemoryOwn;
			swigCPtr = new HandleRef(this, cPtr);
		}

		internal static HandleRef GetCPtr(FocusModeVector obj)
		{
			return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
		}
		
		~FocusModeVector()
		{
			Dispose();
		}
		
		/// <summary>
		/// Clearing swigCMemOwn before the delete call keeps a repeat call or the finalizer from
		/// deleting twice.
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
						NativeBindings.CSharp_delete_FocusModeVector(swigCPtr);
					}
					swigCPtr = new HandleRef(null, IntPtr.Zero);
				}
				GC.SuppressFinalize(this);
			}
		}
		
		/// <summary>
		/// Get-only indexer; each read is a native call through getitem.
		/// </summary>
		public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy this[int index]
		{
			get
			{
				return getitem(index);
			}
		}
		public int Count
		{
			get
			{
				return (int) this.Size();
			}
			
		}
		
		System.Collections.Generic.IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy> System.Collections.Generic.IEnumerable<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy>.GetEnumerator()
		{
			return new FocusModeVectorEnumerator(this);
		}
		
		System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
		{
			return new FocusModeVectorEnumerator(this);
		}
		
		public FocusModeVectorEnumerator GetEnumerator()
		{
			return new FocusModeVectorEnumerator(this);
		}
		
		// Type-safe enumerator
		public sealed class FocusModeVectorEnumerator : System.Collections.Generic.IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy>, System.IDisposable, System.Collections.IEnumerator
		{
			private FocusModeVector collectionRef;
			private int currentIndex;
			private object currentObject;
			
			/// <summary>
			/// Unlike the display element enumerator, this one keeps no size snapshot.
			/// </summary>
			public FocusModeVectorEnumerator(FocusModeVector collection)
			{
				collectionRef = collection;
				currentIndex = - 1;
				currentObject = null;
			}
			
			// Type-safe iterator Current
			public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy Current
			{
				get
				{
					if (currentIndex == - 1)
						throw new System.InvalidOperationException("Enumeration not started.");
					if (currentIndex > collectionRef.Count - 1)
						throw new System.InvalidOperationException("Enumeration finished.");
					return(Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy)currentObject;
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
			/// The bound is the live Count on each call, so elements added during enumeration are
			/// visited.
			/// </summary>
			public bool MoveNext()
			{
				int size = collectionRef.Count;
				bool moveOkay = (currentIndex + 1 < size);
				if (moveOkay)
				{
					currentIndex++;
					currentObject = collectionRef[currentIndex];
				}
				return moveOkay;
			}
			
			public void  Reset()
			{
				currentIndex = - 1;
				currentObject = null;
			}
			
			public void Dispose()
			{
				currentIndex = -1;
				currentObject = null;
			}
		}
		
		public uint Size()
		{
			uint ret = NativeBindings.CSharp_FocusModeVector_size(swigCPtr);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
			return ret;
		}
		
		/// <summary>
		/// The native return value is cast straight to FocusModeProxy; no wrapper object or null
		/// handling is involved.
		/// </summary>
		public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy getitem(int index)
		{
			Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy ret = (Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy)NativeBindings.CSharp_FocusModeVector_getitem(swigCPtr, index);
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
			return ret;
		}

		/// <summary>
		/// Creates an empty, owning native vector.
		/// </summary>
		public FocusModeVector()
			: this(NativeBindings.CSharp_new_FocusModeVector(), true)
		{
			if (NativeBindings.PendingException.HasPendingException)
				throw NativeBindings.PendingException.TakePendingException();
		}
	}
}
