namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

/// <summary>
/// The SWIG module class of the native driver management: gives the one driver manager of the
/// process, which loads the native drivers.
/// </summary>
public class BrimetoBrasatecDriverManagement {
  public static IDriverManagerProxy getDriverManagerInstance() {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.getDriverManagerInstance();
    IDriverManagerProxy ret = (cPtr == IntPtr.Zero) ? null : new IDriverManagerProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }
}

}
