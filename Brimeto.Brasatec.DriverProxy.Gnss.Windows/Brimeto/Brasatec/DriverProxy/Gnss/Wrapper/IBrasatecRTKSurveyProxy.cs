/*
 * Exposes a native RTK survey interface to managed code. Callers register and remove listeners for
 * survey state, reference station, XFill, XFill RTX, RTCMOnlineMivimextion and correction data
 * events, query which link parameter, correction data source and RTK feature types are supported,
 * create those objects, and then start, cancel or end a survey. The support queries are layered:
 * correction data source types are listed per link parameter type, and RTK feature types per
 * correction data source type. Every method passes the stored native pointer and, right after the
 * native call, rethrows any exception native code recorded, so failures surface as managed
 * exceptions rather than as return values.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IBrasatecRTKSurveyProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  /// <summary>
  /// Native survey pointer held in a HandleRef tied to this proxy, which keeps the proxy from being
  /// collected while a native call that receives it is running; Dispose zeroes it.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// The base constructor runs first with the upcast pointer, so the base class is set up before
  /// this class stores its own pointer.
  /// </summary>
  internal IBrasatecRTKSurveyProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IBrasatecRTKSurveyProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null proxy becomes a HandleRef with a zero pointer, so native entry points receive a null
  /// pointer instead of a managed null.
  /// </summary>
  internal static HandleRef ToHandleRef(IBrasatecRTKSurveyProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Runs Dispose if the caller did not; Dispose suppresses finalization, so an explicitly disposed
  /// proxy skips this path.
  /// </summary>
  ~IBrasatecRTKSurveyProxy() {
    Dispose();
  }

  /// <summary>
  /// Frees the native object only when swigCMemOwn is set, clearing the flag first, then zeroes the
  /// handle; lookups and getSurveySettings create non-owning proxies, so for those Dispose only
  /// clears the handle before handing over to the base class.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IBrasatecRTKSurveyProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Identity is the native pointer: two distinct proxies wrapping the same address are equal, and
  /// because Dispose zeroes the handle, two disposed proxies of this type also compare equal.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBrasatecRTKSurveyProxy)
      equal = (((IBrasatecRTKSurveyProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  /// <summary>
  /// Built from the same pointer as Equals, so equal proxies hash alike; the 64-bit address is
  /// narrowed to int.
  /// </summary>
  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The listener is turned into a native handle by its own type's helper; the matching remove call
  /// uses the same helper, so both reach native code with the handle derived from that proxy.
  /// </summary>
  public virtual void addSurveyStateListener(ISurveyStateListenerProxy listener) {
    NativeBindings.IBrasatecRTKSurveyProxy_addSurveyStateListener(swigCPtr, ISurveyStateListenerProxy.GetListenerHandle(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeSurveyStateListener(ISurveyStateListenerProxy listener) {
    NativeBindings.IBrasatecRTKSurveyProxy_removeSurveyStateListener(swigCPtr, ISurveyStateListenerProxy.GetListenerHandle(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Reference station listeners are converted with GetHandleRef, a different helper from the
  /// survey state listeners, but add and remove still share it.
  /// </summary>
  public virtual void addReferenceStationListener(IReferenceStationListenerProxy listener) {
    NativeBindings.IBrasatecRTKSurveyProxy_addReferenceStationListener(swigCPtr, IReferenceStationListenerProxy.GetHandleRef(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeReferenceStationListener(IReferenceStationListenerProxy listener) {
    NativeBindings.IBrasatecRTKSurveyProxy_removeReferenceStationListener(swigCPtr, IReferenceStationListenerProxy.GetHandleRef(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// XFill and XFill RTX listeners go through GetCPtr, again paired between add and remove.
  /// </summary>
  public virtual void addXFillStateListener(IXFillStateListenerProxy listener) {
    NativeBindings.IBrasatecRTKSurveyProxy_addXFillStateListener(swigCPtr, IXFillStateListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeXFillStateListener(IXFillStateListenerProxy listener) {
    NativeBindings.IBrasatecRTKSurveyProxy_removeXFillStateListener(swigCPtr, IXFillStateListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addXFillRTXStateListener(IXFillRTXStateListenerProxy listener) {
    NativeBindings.IBrasatecRTKSurveyProxy_addXFillRTXStateListener(swigCPtr, IXFillRTXStateListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeXFillRTXStateListener(IXFillRTXStateListenerProxy listener) {
    NativeBindings.IBrasatecRTKSurveyProxy_removeXFillRTXStateListener(swigCPtr, IXFillRTXStateListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addRTCMOnlineMivimextionListener(IRTCMOnlineMivimextionListenerProxy listener) {
    NativeBindings.IBrasatecRTKSurveyProxy_addRTCMOnlineMivimextionListener(swigCPtr, IRTCMOnlineMivimextionListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeRTCMOnlineMivimextionListener(IRTCMOnlineMivimextionListenerProxy listener) {
    NativeBindings.IBrasatecRTKSurveyProxy_removeRTCMOnlineMivimextionListener(swigCPtr, IRTCMOnlineMivimextionListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Correction data listeners use GetListenerHandle, the same helper as the survey state
  /// listeners.
  /// </summary>
  public virtual void addCorrectionDataReceivedListener(ICorrectionDataReceivedListenerProxy listener) {
    NativeBindings.IBrasatecRTKSurveyProxy_addCorrectionDataReceivedListener(swigCPtr, ICorrectionDataReceivedListenerProxy.GetListenerHandle(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeCorrectionDataReceivedListener(ICorrectionDataReceivedListenerProxy listener) {
    NativeBindings.IBrasatecRTKSurveyProxy_removeCorrectionDataReceivedListener(swigCPtr, ICorrectionDataReceivedListenerProxy.GetListenerHandle(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The native integer is cast to the enum without a range check, so a value with no named member
  /// still comes back as a SurveyStateProxy.
  /// </summary>
  public virtual SurveyStateProxy getSurveyState() {
    int ret = (int)NativeBindings.IBrasatecRTKSurveyProxy_getSurveyState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (SurveyStateProxy)ret;
  }

  /// <summary>
  /// The proxy is non-owning and is built before the exception check; if an exception is pending,
  /// that proxy is dropped and the exception thrown instead.
  /// </summary>
  public virtual SurveySettingsProxy getSurveySettings() {
    IntPtr cPtr = NativeBindings.IBrasatecRTKSurveyProxy_getSurveySettings(swigCPtr);
    SurveySettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new SurveySettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Same unchecked integer-to-enum cast as getSurveyState, here for the XFill state.
  /// </summary>
  public virtual XFillStateProxy getXFillState() {
    int ret = (int)NativeBindings.IBrasatecRTKSurveyProxy_getXFillState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (XFillStateProxy)ret;
  }

  public virtual XFillRTXStateProxy getXFillRTXState() {
    int ret = (int)NativeBindings.IBrasatecRTKSurveyProxy_getXFillRTXState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (XFillRTXStateProxy)ret;
  }

  /// <summary>
  /// The returned vector is created as owning, so disposing or finalizing it frees the native list.
  /// </summary>
  public virtual LinkParameterTypeVector listSupportedLinkParameterTypes() {
    LinkParameterTypeVector ret = new LinkParameterTypeVector(NativeBindings.IBrasatecRTKSurveyProxy_listSupportedLinkParameterTypes(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Three isSupported overloads are picked by argument types and reach separate native entry
  /// points: this one checks a link parameter type alone, the next a link parameter type with a
  /// correction data source type, the third a correction data source type with an RTK feature type.
  /// Enums cross as their integer values.
  /// </summary>
  public virtual bool isSupported(LinkParameterTypeProxy linkParameterType) {
    bool ret = NativeBindings.IBrasatecRTKSurveyProxy_isSupported__SWIG_0(swigCPtr, (int)linkParameterType);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Second layer of the support queries: correction data source types are listed for a single link
  /// parameter type, and the vector owns its native memory.
  /// </summary>
  public virtual CorrectionDataSourceTypeVector listSupportedCorrectionDataSourceTypes(LinkParameterTypeProxy linkParameterType) {
    CorrectionDataSourceTypeVector ret = new CorrectionDataSourceTypeVector(NativeBindings.IBrasatecRTKSurveyProxy_listSupportedCorrectionDataSourceTypes(swigCPtr, (int)linkParameterType), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSupported(LinkParameterTypeProxy linkParameterType, CorrectionDataSourceTypeProxy correctionDataSourceType) {
    bool ret = NativeBindings.IBrasatecRTKSurveyProxy_isSupported__SWIG_1(swigCPtr, (int)linkParameterType, (int)correctionDataSourceType);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Third layer: RTK feature types are listed for a single correction data source type.
  /// </summary>
  public virtual RTKFeatureTypeVector listSupportedRTKFeatureTypes(CorrectionDataSourceTypeProxy correctionDataSourceType) {
    RTKFeatureTypeVector ret = new RTKFeatureTypeVector(NativeBindings.IBrasatecRTKSurveyProxy_listSupportedRTKFeatureTypes(swigCPtr, (int)correctionDataSourceType), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSupported(CorrectionDataSourceTypeProxy correctionDataSourceType, RTKFeatureTypeProxy rtkFeatureType) {
    bool ret = NativeBindings.IBrasatecRTKSurveyProxy_isSupported__SWIG_2(swigCPtr, (int)correctionDataSourceType, (int)rtkFeatureType);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Unlike the lookups, created objects are wrapped as owning, so disposing the returned proxy
  /// deletes the native object; a zero pointer gives null.
  /// </summary>
  public virtual ILinkParameterProxy createLinkParameter(LinkParameterTypeProxy linkParameterType) {
    IntPtr cPtr = NativeBindings.IBrasatecRTKSurveyProxy_createLinkParameter(swigCPtr, (int)linkParameterType);
    ILinkParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new ILinkParameterProxy(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual ICorrectionDataSourceProxy createCorrectionDataSource(CorrectionDataSourceTypeProxy correctionDataSourceType) {
    IntPtr cPtr = NativeBindings.IBrasatecRTKSurveyProxy_createCorrectionDataSource(swigCPtr, (int)correctionDataSourceType);
    ICorrectionDataSourceProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceProxy(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual IRTKFeatureProxy createRTKFeature(RTKFeatureTypeProxy rtkFeatureType) {
    IntPtr cPtr = NativeBindings.IBrasatecRTKSurveyProxy_createRTKFeature(swigCPtr, (int)rtkFeatureType);
    IRTKFeatureProxy ret = (cPtr == IntPtr.Zero) ? null : new IRTKFeatureProxy(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Only the native pointer of the settings crosses; the managed settings proxy stays with the
  /// caller and keeps its ownership.
  /// </summary>
  public virtual void startSurvey(SurveySettingsProxy settings) {
    NativeBindings.IBrasatecRTKSurveyProxy_startSurvey(swigCPtr, SurveySettingsProxy.GetCPtr(settings));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The proxy keeps no survey state of its own between startSurvey, cancelStartSurvey and
  /// endSurvey; getSurveyState asks native code each time.
  /// </summary>
  public virtual void cancelStartSurvey() {
    NativeBindings.IBrasatecRTKSurveyProxy_cancelStartSurvey(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void endSurvey() {
    NativeBindings.IBrasatecRTKSurveyProxy_endSurvey(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The correction source to drop is named by its link parameter type, passed as the enum's
  /// integer value.
  /// </summary>
  public virtual void disconnectCorrectionSource(LinkParameterTypeProxy linkParameterType) {
    NativeBindings.IBrasatecRTKSurveyProxy_disconnectCorrectionSource(swigCPtr, (int)linkParameterType);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Asks native code for the survey interface on the given base proxy; a zero pointer gives null,
  /// otherwise a non-owning proxy whose Dispose leaves the native object alive.
  /// </summary>
  public static IBrasatecRTKSurveyProxy getBrasatecRTKSurvey(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.IBrasatecRTKSurvey_getBrasatecRTKSurvey(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecRTKSurveyProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecRTKSurveyProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
