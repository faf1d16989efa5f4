/*
 * Extends the correction-data source wrapper with listing, reading and choosing correction-data
 * formats. It keeps its own native pointer next to the upcast pointer held by the base. Dispose
 * releases this level first and then calls base.Dispose. Each method forwards to native and
 * rethrows any pending native error.
 */
using System;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public class ICorrectionDataSourceAdvancedProxy : ICorrectionDataSourceProxy {
    private HandleRef swigCPtr;

    /// <summary>
    /// The base is given the pointer converted to the base native type by the upcast call, while
    /// this level keeps the original.
    /// </summary>
    internal ICorrectionDataSourceAdvancedProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceAdvancedProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef GetAdvancedHandle(ICorrectionDataSourceAdvancedProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    ~ICorrectionDataSourceAdvancedProxy() {
      Dispose();
    }

    public override void Dispose() {
        lock(this) {
          if(swigCPtr.Handle != IntPtr.Zero) {
            // swigCMemOwn is the inherited flag; clearing it here makes base.Dispose skip its own
            // deletion, so the native object is deleted once.
            if (swigCMemOwn) {
              swigCMemOwn = false;
              NativeBindings.delete_ICorrectionDataSourceAdvancedProxy(swigCPtr);
            }
            swigCPtr = new HandleRef(null, IntPtr.Zero);
          }
          GC.SuppressFinalize(this);
          base.Dispose();
        }
    }
		
		public override bool Equals(object obj)
		{
		bool equal = false;
		if (obj is ICorrectionDataSourceAdvancedProxy)
			equal = (((ICorrectionDataSourceAdvancedProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
		return equal;
		}

		public override int GetHashCode()
		{
		return (int)this.swigCPtr.Handle.ToInt64();
		}
		 
    public virtual CorrectionDataFormatVector listSupportedCorrectionDataFormats() {
      // The vector wrapper is created owning, so disposing it frees the returned native vector.
      CorrectionDataFormatVector ret = new CorrectionDataFormatVector(NativeBindings.ICorrectionDataSourceAdvancedProxy_listSupportedCorrectionDataFormats(swigCPtr), true);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    public virtual CorrectionDataFormatProxy getDataFormat() {
      int ret = NativeBindings.ICorrectionDataSourceAdvancedProxy_getDataFormat(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      // The format crosses as an int and is cast without checking that it matches a defined value.
      return (CorrectionDataFormatProxy)ret;
    }

    public virtual void setDataFormat(CorrectionDataFormatProxy correctionDataFormat) {
      NativeBindings.ICorrectionDataSourceAdvancedProxy_setDataFormat(swigCPtr, (int)correctionDataFormat);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

  }
}
