/*
 * Exposes an unmanaged vector of power sources as a read-only collection that can be indexed and
 * enumerated. Count and the indexer call size and getitem, and the nested enumerator walks indices
 * from 0 through those same members, re-reading Count on each step. Every element returned is a
 * fresh IPowerSourceProxy that does not own its object. A vector built with the parameterless
 * constructor owns its own object and deletes it on Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;


 public class IPowerSourceVector : IEnumerable<IPowerSourceProxy>
	   {
		 public IPowerSourceProxy this[int index]  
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
			// size returns a uint, so a value above int.MaxValue would turn negative in the
			// default unchecked cast.
			return (int)size();    
		  }   
		 } 

		 System.Collections.Generic.IEnumerator<IPowerSourceProxy> System.Collections.Generic.IEnumerable<IPowerSourceProxy>.GetEnumerator()   
		 {    
		  // foreach binds to the public GetEnumerator below, and these explicit versions serve
		  // callers that hold the vector as an IEnumerable.
		  return (System.Collections.Generic.IEnumerator<IPowerSourceProxy>)new IPowerSourceVectorEnumerator(this);   
		 }

		 System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()   
		 {    
		  return new IPowerSourceVectorEnumerator(this);   
		 }

		 public IPowerSourceVectorEnumerator GetEnumerator()   
		 {    
		  return new IPowerSourceVectorEnumerator(this);   
		 }   
		
	    // Custom enumerator required to use foreach and query-expressions.
	    // This implementation only gives sequential access, use
	    // an index for random access.
	    public sealed class IPowerSourceVectorEnumerator :
	       System.Collections.Generic.IEnumerator<IPowerSourceProxy>,
	       System.IDisposable,
	       System.Collections.IEnumerator
	    {
	        public IPowerSourceVectorEnumerator(IPowerSourceVector collection)
	        {       
	            _collection = collection; 
	            _index = -1;
	            _currentObject = null;
	        }

	        public IPowerSourceProxy Current
	        {
	            get
	            {
	               if (_index == -1)
	                 throw new System.InvalidOperationException("Enumeration not started.");
	               // MoveNext never moves _index past the last element, so this fires only if
	               // Count has dropped below _index + 1.
	               if (_index > _collection.Count - 1)
	                    throw new System.InvalidOperationException("Enumeration finished.");
	                return (IPowerSourceProxy)_currentObject;
	            }
	        }

	        object System.Collections.IEnumerator.Current
	        {
	          get { return Current; }
	        }

	        public bool MoveNext()
	        {
			// For a size of 2, the first call moves _index from -1 to 0 and the second to 1. The
			// third call finds 2 < 2 false and leaves _index at 1.
			int size = _collection.Count;
	            bool moveOkay = (_index + 1 < size);
	            if (moveOkay)
	            {
	                _index++;
	                _currentObject = _collection[_index];
	            }
	            return moveOkay;
	        }

	        public void Reset()
	        {
	            _index = -1;
	            _currentObject = null;
	        }

	        /// <summary>
	        /// Only clears the position and the current item, as Reset does; the collection itself
	        /// is not disposed.
	        /// </summary>
	        public void Dispose()
	        {
	            _index = -1;
	            _currentObject = null;
	        }

	        private IPowerSourceVector _collection;
	        private int _index;
	        private object _currentObject;
	    }
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IPowerSourceVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IPowerSourceVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPowerSourceVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IPowerSourceVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public uint size() {
    uint ret = BrimetoBrasatecCommonPINVOKE.IPowerSourceVector_size(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public IPowerSourceProxy getitem(int index) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IPowerSourceVector_getitem(swigCPtr, index);
    // Each call builds a new non-owning wrapper, so two reads of one index give distinct objects
    // that still compare equal through IPowerSourceProxy.Equals.
    IPowerSourceProxy ret = (cPtr == IntPtr.Zero) ? null : new IPowerSourceProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// Passing true makes this wrapper the owner, so Dispose or the finalizer deletes the new vector.
  /// </summary>
  public IPowerSourceVector() : this(BrimetoBrasatecCommonPINVOKE.new_IPowerSourceVector(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }
}

}
