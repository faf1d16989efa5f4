/*
 * Adds base-station settings to the advanced correction-data source wrapper: coordinates, name,
 * code and station index. Each has a getter and setter that forward to native and rethrow any
 * pending native error. Its own native pointer sits alongside the upcast pointers of its bases.
 * Dispose releases this level before calling base.Dispose up the chain.
 */
using System;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public class ICorrectionDataSourceBaseSettingsProxy : ICorrectionDataSourceAdvancedProxy {
    private HandleRef swigCPtr;

    /// <summary>
    /// The pointer is upcast to the advanced native type for the base, which upcasts it again for
    /// its own base.
    /// </summary>
    internal ICorrectionDataSourceBaseSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceBaseSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef GetBaseSettingsHandle(ICorrectionDataSourceBaseSettingsProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    ~ICorrectionDataSourceBaseSettingsProxy() {
      Dispose();
    }

    public override void Dispose() {
        lock(this) {
          if(swigCPtr.Handle != IntPtr.Zero) {
            // Clearing the inherited flag before base.Dispose means only this level's deleter runs
            // on the owned native object.
            if (swigCMemOwn) {
              swigCMemOwn = false;
              NativeBindings.delete_ICorrectionDataSourceBaseSettingsProxy(swigCPtr);
            }
            swigCPtr = new HandleRef(null, IntPtr.Zero);
          }
          GC.SuppressFinalize(this);
          base.Dispose();
        }
    }
		
		/// <summary>
		/// Two wrappers are equal when they hold the same native address at this level; disposed
		/// wrappers, both zero, also compare equal.
		/// </summary>
		public override bool Equals(object obj)
		{
		bool equal = false;
		if (obj is ICorrectionDataSourceBaseSettingsProxy)
			equal = (((ICorrectionDataSourceBaseSettingsProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
		return equal;
		}

		public override int GetHashCode()
		{
		return (int)this.swigCPtr.Handle.ToInt64();
		}
		 
    public virtual CoordinatesProxy getCoordinates() {
      // The coordinates wrapper is non-owning, so disposing it leaves the native coordinates in
      // place.
      CoordinatesProxy ret = new CoordinatesProxy(NativeBindings.ICorrectionDataSourceBaseSettingsProxy_getCoordinates(swigCPtr), false);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    public virtual void setCoordinates(CoordinatesProxy coordinates) {
      NativeBindings.ICorrectionDataSourceBaseSettingsProxy_setCoordinates(swigCPtr, CoordinatesProxy.GetHandleRef(coordinates));
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

    public virtual string getName() {
      // The native string is turned into a managed string by NativeBindings before the error
      // check.
      string ret = NativeBindings.ICorrectionDataSourceBaseSettingsProxy_getName(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    public virtual void setName(string name) {
      NativeBindings.ICorrectionDataSourceBaseSettingsProxy_setName(swigCPtr, name);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

    public virtual string getCode() {
      string ret = NativeBindings.ICorrectionDataSourceBaseSettingsProxy_getCode(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    public virtual void setCode(string code) {
      NativeBindings.ICorrectionDataSourceBaseSettingsProxy_setCode(swigCPtr, code);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

    /// <summary>
    /// The station index crosses to native and back as a 16-bit signed value.
    /// </summary>
    public virtual short getStationIndex() {
      short ret = NativeBindings.ICorrectionDataSourceBaseSettingsProxy_getStationIndex(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    public virtual void setStationIndex(short stationIndex) {
      NativeBindings.ICorrectionDataSourceBaseSettingsProxy_setStationIndex(swigCPtr, stationIndex);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }
  }
}
