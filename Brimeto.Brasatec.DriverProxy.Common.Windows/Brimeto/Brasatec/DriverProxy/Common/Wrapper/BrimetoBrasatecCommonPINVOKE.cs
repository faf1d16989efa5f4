namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

/// <summary>
/// The SWIG P/Invoke module of the common wrapper: one entry per native function of
/// Brimeto.Brasatec.CSWrapped.Common, plus the helpers that carry native errors and strings into
/// managed code. Errors the native side reports are kept per thread and thrown by the wrapper
/// right after the call returns.
/// </summary>
public class BrimetoBrasatecCommonPINVOKE {

  protected class SWIGExceptionHelper {

    public delegate void ExceptionDelegate(string message);
    public delegate void ExceptionArgumentDelegate(string message, string paramName);

    static ExceptionDelegate applicationDelegate = new ExceptionDelegate(SetPendingApplicationException);
    static ExceptionDelegate invalidOperationDelegate = new ExceptionDelegate(SetPendingInvalidOperationException);
    static ExceptionDelegate ioDelegate = new ExceptionDelegate(SetPendingIOException);
    static ExceptionDelegate systemDelegate = new ExceptionDelegate(SetPendingSystemException);
    static ExceptionArgumentDelegate argumentDelegate = new ExceptionArgumentDelegate(SetPendingArgumentException);
    static ExceptionArgumentDelegate argumentNullDelegate = new ExceptionArgumentDelegate(SetPendingArgumentNullException);
    static ExceptionArgumentDelegate argumentOutOfRangeDelegate = new ExceptionArgumentDelegate(SetPendingArgumentOutOfRangeException);

    [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="SWIGRegisterExceptionCallbacks_BrimetoBrasatecCommon")]
    public static extern void SWIGRegisterExceptionCallbacks_BrimetoBrasatecCommon(
                                ExceptionDelegate applicationDelegate,
                                ExceptionDelegate invalidOperationDelegate,
                                ExceptionDelegate ioDelegate,
                                ExceptionDelegate systemExceptionDelegate);

    [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecCommon")]
    public static extern void SWIGRegisterExceptionCallbacksArgument_BrimetoBrasatecCommon(
                                ExceptionArgumentDelegate argumentDelegate,
                                ExceptionArgumentDelegate argumentNullDelegate,
                                ExceptionArgumentDelegate argumentOutOfRangeDelegate);

    static void SetPendingApplicationException(string message) {
      SWIGPendingException.Set(new ApplicationException(message, SWIGPendingException.Retrieve()));
    }
    static void SetPendingInvalidOperationException(string message) {
      SWIGPendingException.Set(new InvalidOperationException(message, SWIGPendingException.Retrieve()));
    }
    static void SetPendingIOException(string message) {
      SWIGPendingException.Set(new System.IO.IOException(message, SWIGPendingException.Retrieve()));
    }
    static void SetPendingSystemException(string message) {
      SWIGPendingException.Set(new SystemException(message, SWIGPendingException.Retrieve()));
    }
    static void SetPendingArgumentException(string message, string paramName) {
      SWIGPendingException.Set(new ArgumentException(message, paramName, SWIGPendingException.Retrieve()));
    }
    static void SetPendingArgumentNullException(string message, string paramName) {
      Exception e = SWIGPendingException.Retrieve();
      if (e != null) message = message + " Inner Exception: " + e.Message;
      SWIGPendingException.Set(new ArgumentNullException(paramName, message));
    }
    static void SetPendingArgumentOutOfRangeException(string message, string paramName) {
      Exception e = SWIGPendingException.Retrieve();
      if (e != null) message = message + " Inner Exception: " + e.Message;
      SWIGPendingException.Set(new ArgumentOutOfRangeException(paramName, message));
    }

    static SWIGExceptionHelper() {
      SWIGRegisterExceptionCallbacks_BrimetoBrasatecCommon(applicationDelegate, invalidOperationDelegate, ioDelegate, systemDelegate);
      SWIGRegisterExceptionCallbacksArgument_BrimetoBrasatecCommon(argumentDelegate, argumentNullDelegate, argumentOutOfRangeDelegate);
    }
  }

  protected static SWIGExceptionHelper swigExceptionHelper = new SWIGExceptionHelper();

  public class SWIGPendingException {
    [ThreadStatic]
    private static Exception pendingException = null;
    private static int numExceptionsPending = 0;
    private static object exceptionsLock = new object();

    public static bool Pending {
      get {
        bool pending = false;
        if (numExceptionsPending > 0)
          if (pendingException != null)
            pending = true;
        return pending;
      }
    }

    public static void Set(Exception e) {
      if (pendingException != null)
        throw new ApplicationException("FATAL: An earlier pending exception from unmanaged code was missed and thus not thrown (" + pendingException.ToString() + ")", e);
      pendingException = e;
      lock(exceptionsLock) {
        numExceptionsPending++;
      }
    }

    public static Exception Retrieve() {
      Exception e = null;
      if (numExceptionsPending > 0) {
        if (pendingException != null) {
          e = pendingException;
          pendingException = null;
          lock(exceptionsLock) {
            numExceptionsPending--;
          }
        }
      }
      return e;
    }
  }

  /// <summary>
  /// Errors of the native driver layer (error kind and message), routed to the pending slot of the
  /// module that made the call: each wrapper module registers its setter under its identifier.
  /// </summary>
  public class BrasatecExceptionHelper {
    public delegate void BrasatecExceptionSetDelegate(Exception e);
    public delegate void BrasatecExceptionDelegate(int moduleIdentifier, int errorKind, string message);

    private static Dictionary<int, BrasatecExceptionSetDelegate> setters = new Dictionary<int, BrasatecExceptionSetDelegate>();
    private static BrasatecExceptionDelegate brasatecDelegate = new BrasatecExceptionDelegate(SetPendingBrasatecException);
    private static object moduleIdentifier = new object();

    [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="BrasatecExceptionRegisterCallback")]
    public static extern void BrasatecExceptionRegisterCallback(BrasatecExceptionDelegate brasatecCallback);

    [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="SetModuleTypeIdentifier_BrimetoBrasatecCommon")]
    public static extern void SetModuleTypeIdentifier_BrimetoBrasatecCommon(int identifier);

    public static void AddExceptionSetter(int identifier, BrasatecExceptionSetDelegate setter) {
      lock(setters) {
        setters[identifier] = setter;
      }
    }

    /// <summary>
    /// The error kinds of the native layer: 1 not connected, 2 connection failed, 3 operation not
    /// supported, 4 timeout, 5 sensor busy; any other kind is a plain sensor error.
    /// </summary>
    private static void SetPendingBrasatecException(int identifier, int errorKind, string message) {
      Exception e;
      switch (errorKind) {
        case 1: e = new NotConnectedException(message); break;
        case 2: e = new Brimeto.Brasatec.Connection.ConnectionException(message); break;
        case 3: e = new OperationNotSupportedException(message); break;
        case 4: e = new OperationTimeoutException(message); break;
        case 5: e = new SensorBusyException(message); break;
        default: e = new SensorException(message); break;
      }
      BrasatecExceptionSetDelegate setter;
      lock(setters) {
        if (!setters.TryGetValue(identifier, out setter)) setter = SWIGPendingException.Set;
      }
      setter(e);
    }

    static BrasatecExceptionHelper() {
      AddExceptionSetter(moduleIdentifier.GetHashCode(), SWIGPendingException.Set);
      BrasatecExceptionRegisterCallback(brasatecDelegate);
      SetModuleTypeIdentifier_BrimetoBrasatecCommon(moduleIdentifier.GetHashCode());
    }
  }

  protected static BrasatecExceptionHelper brasatecExceptionHelper = new BrasatecExceptionHelper();

  protected class SWIGStringHelper {

    public delegate string SWIGStringDelegate(string message);
    static SWIGStringDelegate stringDelegate = new SWIGStringDelegate(CreateString);

    [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="SWIGRegisterStringCallback_BrimetoBrasatecCommon")]
    public static extern void SWIGRegisterStringCallback_BrimetoBrasatecCommon(SWIGStringDelegate stringDelegate);

    static string CreateString(string cString) {
      return cString;
    }

    static SWIGStringHelper() {
      SWIGRegisterStringCallback_BrimetoBrasatecCommon(stringDelegate);
    }
  }

  static protected SWIGStringHelper swigStringHelper = new SWIGStringHelper();

  /// <summary>
  /// A native byte buffer and its length, as the communicator callbacks hand it over.
  /// </summary>
  [StructLayout(LayoutKind.Sequential)]
  public struct ArrayAndSizeBundle {
    public IntPtr _array;
    public uint _size;
  }

  static BrimetoBrasatecCommonPINVOKE() {
  }

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_BrasatecExceptionProxy_getErrorCode")]
  public static extern int BrasatecExceptionProxy_getErrorCode(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_BrasatecExceptionProxy_getOperationDescription")]
  public static extern string BrasatecExceptionProxy_getOperationDescription(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_BrasatecExceptionProxy_what")]
  public static extern string BrasatecExceptionProxy_what(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_BrasatecInterfaceTypeVector_getitem")]
  public static extern int BrasatecInterfaceTypeVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_BrasatecInterfaceTypeVector_size")]
  public static extern uint BrasatecInterfaceTypeVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationContainerVector_Add")]
  public static extern void CalibrationContainerVector_Add(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationContainerVector_Clear")]
  public static extern void CalibrationContainerVector_Clear(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationContainerVector_getitem")]
  public static extern IntPtr CalibrationContainerVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationContainerVector_size")]
  public static extern uint CalibrationContainerVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationParameterTypeVector_Add")]
  public static extern void CalibrationParameterTypeVector_Add(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationParameterTypeVector_Clear")]
  public static extern void CalibrationParameterTypeVector_Clear(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationParameterTypeVector_getitem")]
  public static extern int CalibrationParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationParameterTypeVector_size")]
  public static extern uint CalibrationParameterTypeVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationProgressProxy_getProgress")]
  public static extern int CalibrationProgressProxy_getProgress(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationRequirementTypeVector_Add")]
  public static extern void CalibrationRequirementTypeVector_Add(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationRequirementTypeVector_Clear")]
  public static extern void CalibrationRequirementTypeVector_Clear(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationRequirementTypeVector_getitem")]
  public static extern int CalibrationRequirementTypeVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationRequirementTypeVector_size")]
  public static extern uint CalibrationRequirementTypeVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationResultsEventProxy_getCalibrationResult")]
  public static extern IntPtr CalibrationResultsEventProxy_getCalibrationResult(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationResultsEventProxy_getCancel")]
  public static extern bool CalibrationResultsEventProxy_getCancel(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationResultsEventProxy_hasCalibrationResult")]
  public static extern bool CalibrationResultsEventProxy_hasCalibrationResult(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationResultsEventProxy_setCancel")]
  public static extern void CalibrationResultsEventProxy_setCancel(HandleRef jarg1, bool jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationStateChangedEventProxy_getState")]
  public static extern int CalibrationStateChangedEventProxy_getState(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationStepChangedEventProxy_getStep")]
  public static extern IntPtr CalibrationStepChangedEventProxy_getStep(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CalibrationTypeEventProxy_getCalibrationType")]
  public static extern int CalibrationTypeEventProxy_getCalibrationType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Cartesian2DPointProxy_getX")]
  public static extern double Cartesian2DPointProxy_getX(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Cartesian2DPointProxy_getY")]
  public static extern double Cartesian2DPointProxy_getY(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Cartesian2DPointProxy_setX")]
  public static extern void Cartesian2DPointProxy_setX(HandleRef jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Cartesian2DPointProxy_setY")]
  public static extern void Cartesian2DPointProxy_setY(HandleRef jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Cartesian2DPointProxy_SWIGUpcast")]
  public static extern IntPtr Cartesian2DPointProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Cartesian3DPointProxy_getZ")]
  public static extern double Cartesian3DPointProxy_getZ(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Cartesian3DPointProxy_setZ")]
  public static extern void Cartesian3DPointProxy_setZ(HandleRef jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Cartesian3DPointProxy_SWIGUpcast")]
  public static extern IntPtr Cartesian3DPointProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ChannelVector_getitem")]
  public static extern int ChannelVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ChannelVector_size")]
  public static extern uint ChannelVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ConnectionParameterTypeVector_getitem")]
  public static extern int ConnectionParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ConnectionParameterTypeVector_size")]
  public static extern uint ConnectionParameterTypeVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ConnectionSettingsProxy_getConnectionParameter")]
  public static extern IntPtr ConnectionSettingsProxy_getConnectionParameter(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ConnectionSettingsProxy_getConnectionParameters")]
  public static extern IntPtr ConnectionSettingsProxy_getConnectionParameters(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ConnectionSettingsProxy_getConnectionType")]
  public static extern int ConnectionSettingsProxy_getConnectionType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ConnectionSettingsProxy_hasConnectionParameter")]
  public static extern bool ConnectionSettingsProxy_hasConnectionParameter(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ConnectionTypeVector_getitem")]
  public static extern int ConnectionTypeVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ConnectionTypeVector_size")]
  public static extern uint ConnectionTypeVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CorrectionValueTypeVector_getitem")]
  public static extern int CorrectionValueTypeVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CorrectionValueTypeVector_size")]
  public static extern uint CorrectionValueTypeVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CountryCodeVector_getitem")]
  public static extern int CountryCodeVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_CountryCodeVector_size")]
  public static extern uint CountryCodeVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_BrasatecExceptionProxy")]
  public static extern void delete_BrasatecExceptionProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_BrasatecInterfaceTypeVector")]
  public static extern void delete_BrasatecInterfaceTypeVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_CalibrationContainerVector")]
  public static extern void delete_CalibrationContainerVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_CalibrationParameterTypeVector")]
  public static extern void delete_CalibrationParameterTypeVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_CalibrationProgressProxy")]
  public static extern void delete_CalibrationProgressProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_CalibrationRequirementTypeVector")]
  public static extern void delete_CalibrationRequirementTypeVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_CalibrationResultsEventProxy")]
  public static extern void delete_CalibrationResultsEventProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_CalibrationStateChangedEventProxy")]
  public static extern void delete_CalibrationStateChangedEventProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_CalibrationStepChangedEventProxy")]
  public static extern void delete_CalibrationStepChangedEventProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_CalibrationTypeEventProxy")]
  public static extern void delete_CalibrationTypeEventProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_Cartesian2DPointProxy")]
  public static extern void delete_Cartesian2DPointProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_Cartesian3DPointProxy")]
  public static extern void delete_Cartesian3DPointProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ChannelVector")]
  public static extern void delete_ChannelVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ConnectionParameterTypeVector")]
  public static extern void delete_ConnectionParameterTypeVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ConnectionSettingsProxy")]
  public static extern void delete_ConnectionSettingsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ConnectionTypeVector")]
  public static extern void delete_ConnectionTypeVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_CorrectionValueTypeVector")]
  public static extern void delete_CorrectionValueTypeVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_CountryCodeVector")]
  public static extern void delete_CountryCodeVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_DisconnectModeVector")]
  public static extern void delete_DisconnectModeVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_EncryptionTypeVector")]
  public static extern void delete_EncryptionTypeVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_HaVaAnglesProxy")]
  public static extern void delete_HaVaAnglesProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_HaVaAnglesVector")]
  public static extern void delete_HaVaAnglesVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_I2DPointProxy")]
  public static extern void delete_I2DPointProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_I3DPointProxy")]
  public static extern void delete_I3DPointProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IActiveCalibrationChangedListenerProxy")]
  public static extern void delete_IActiveCalibrationChangedListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IApplicationLicenseProxy")]
  public static extern void delete_IApplicationLicenseProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IApplicationLicenseV2Proxy")]
  public static extern void delete_IApplicationLicenseV2Proxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBatteryProxy")]
  public static extern void delete_IBatteryProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBoolSensorProperty")]
  public static extern void delete_IBoolSensorProperty(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecAuthenticationProxy")]
  public static extern void delete_IBrasatecAuthenticationProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecCalibrationProxy")]
  public static extern void delete_IBrasatecCalibrationProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecChangeKeyValueProxy")]
  public static extern void delete_IBrasatecChangeKeyValueProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecCorrectionValuesProxy")]
  public static extern void delete_IBrasatecCorrectionValuesProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecDiagnosticsProxy")]
  public static extern void delete_IBrasatecDiagnosticsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecFirmwareUpdateProxy")]
  public static extern void delete_IBrasatecFirmwareUpdateProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecInstrumentAccuraciesProxy")]
  public static extern void delete_IBrasatecInstrumentAccuraciesProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecInstrumentEdmRangeProxy")]
  public static extern void delete_IBrasatecInstrumentEdmRangeProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecInterfaceProviderProxy")]
  public static extern void delete_IBrasatecInterfaceProviderProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecInterfaceProxy")]
  public static extern void delete_IBrasatecInterfaceProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecPowerProxy")]
  public static extern void delete_IBrasatecPowerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecSensorNameProxy")]
  public static extern void delete_IBrasatecSensorNameProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecSensorPropertiesProxy")]
  public static extern void delete_IBrasatecSensorPropertiesProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecStartupConfigurationProxy")]
  public static extern void delete_IBrasatecStartupConfigurationProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecSubscriptionsProxy")]
  public static extern void delete_IBrasatecSubscriptionsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecSystemStatusProxy")]
  public static extern void delete_IBrasatecSystemStatusProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IBrasatecWifiConfigurationProxy")]
  public static extern void delete_IBrasatecWifiConfigurationProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationContainerProxy")]
  public static extern void delete_ICalibrationContainerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationParameterIgnoreWarningProxy")]
  public static extern void delete_ICalibrationParameterIgnoreWarningProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationParameterProxy")]
  public static extern void delete_ICalibrationParameterProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationParameterVector")]
  public static extern void delete_ICalibrationParameterVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationProgressListenerProxy")]
  public static extern void delete_ICalibrationProgressListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationRequirementProxy")]
  public static extern void delete_ICalibrationRequirementProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationResultProxy")]
  public static extern void delete_ICalibrationResultProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationResultsListenerProxy")]
  public static extern void delete_ICalibrationResultsListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationResultVector")]
  public static extern void delete_ICalibrationResultVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationStateChangedListenerProxy")]
  public static extern void delete_ICalibrationStateChangedListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationStepAutomaticProxy")]
  public static extern void delete_ICalibrationStepAutomaticProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationStepChangedListenerProxy")]
  public static extern void delete_ICalibrationStepChangedListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationStepManualProxy")]
  public static extern void delete_ICalibrationStepManualProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationStepProxy")]
  public static extern void delete_ICalibrationStepProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationStepResultProxy")]
  public static extern void delete_ICalibrationStepResultProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICalibrationStepVector")]
  public static extern void delete_ICalibrationStepVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IColorProxy")]
  public static extern void delete_IColorProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICommunicatorProxy")]
  public static extern void delete_ICommunicatorProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterBluetoothSettingsProxy")]
  public static extern void delete_IConnectionParameterBluetoothSettingsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterDiagnosticSettingsProxy")]
  public static extern void delete_IConnectionParameterDiagnosticSettingsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterExternalSettingsProxy")]
  public static extern void delete_IConnectionParameterExternalSettingsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterPinProxy")]
  public static extern void delete_IConnectionParameterPinProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterProxy")]
  public static extern void delete_IConnectionParameterProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterPukProxy")]
  public static extern void delete_IConnectionParameterPukProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterRadioSettingsProxy")]
  public static extern void delete_IConnectionParameterRadioSettingsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterSerialNumberProxy")]
  public static extern void delete_IConnectionParameterSerialNumberProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterSerialSettingsProxy")]
  public static extern void delete_IConnectionParameterSerialSettingsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterTCPIPSettingsProxy")]
  public static extern void delete_IConnectionParameterTCPIPSettingsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterUSBSettingsProxy")]
  public static extern void delete_IConnectionParameterUSBSettingsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterVector")]
  public static extern void delete_IConnectionParameterVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionParameterWifiSettingsProxy")]
  public static extern void delete_IConnectionParameterWifiSettingsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IConnectionStateChangedListenerProxy")]
  public static extern void delete_IConnectionStateChangedListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ICurrentPowerSourceChangedListenerProxy")]
  public static extern void delete_ICurrentPowerSourceChangedListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IDriverInformationProxy")]
  public static extern void delete_IDriverInformationProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IDriverManagerProxy")]
  public static extern void delete_IDriverManagerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IDriverProxy")]
  public static extern void delete_IDriverProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IEventReceivedListenerProxy")]
  public static extern void delete_IEventReceivedListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IExternalPowerProxy")]
  public static extern void delete_IExternalPowerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IFirmwareUpdateProgressListenerProxy")]
  public static extern void delete_IFirmwareUpdateProgressListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IFirmwareUpdateRecommendedPropertyProxy")]
  public static extern void delete_IFirmwareUpdateRecommendedPropertyProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IFrameBoundsProxy")]
  public static extern void delete_IFrameBoundsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IFrameDomeProxy")]
  public static extern void delete_IFrameDomeProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IFrameFullProxy")]
  public static extern void delete_IFrameFullProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IFramePlanarProxy")]
  public static extern void delete_IFramePlanarProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IFramePolygonalProxy")]
  public static extern void delete_IFramePolygonalProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IFrameProxy")]
  public static extern void delete_IFrameProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IFrameRectangularProxy")]
  public static extern void delete_IFrameRectangularProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IFrameRingProxy")]
  public static extern void delete_IFrameRingProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IFrameVerticalLimitsProxy")]
  public static extern void delete_IFrameVerticalLimitsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IImuCenteringAlignmentErrorProxy")]
  public static extern void delete_IImuCenteringAlignmentErrorProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IInstalledMemoryPropertyProxy")]
  public static extern void delete_IInstalledMemoryPropertyProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IInstrumentAccuracyProxy")]
  public static extern void delete_IInstrumentAccuracyProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IInstrumentEdmRangeProxy")]
  public static extern void delete_IInstrumentEdmRangeProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IInstrumentErrorProxy")]
  public static extern void delete_IInstrumentErrorProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IInternalBatteryProxy")]
  public static extern void delete_IInternalBatteryProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ILicenseChangedEventListenerProxy")]
  public static extern void delete_ILicenseChangedEventListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ILongSensorProperty")]
  public static extern void delete_ILongSensorProperty(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ILuminanceProxy")]
  public static extern void delete_ILuminanceProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IMagnetometerAlignmentProxy")]
  public static extern void delete_IMagnetometerAlignmentProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IMagnetometerCalibrationProxy")]
  public static extern void delete_IMagnetometerCalibrationProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IMessageReceivedListenerProxy")]
  public static extern void delete_IMessageReceivedListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IOneByteLuminanceProxy")]
  public static extern void delete_IOneByteLuminanceProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IPowerSourceProxy")]
  public static extern void delete_IPowerSourceProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IPowerSourceVector")]
  public static extern void delete_IPowerSourceVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IRadioBatteryProxy")]
  public static extern void delete_IRadioBatteryProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IRawMessageListenerProxy")]
  public static extern void delete_IRawMessageListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IRGBColorModelProxy")]
  public static extern void delete_IRGBColorModelProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ISensorFirmwarePropertyProxy")]
  public static extern void delete_ISensorFirmwarePropertyProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ISensorFirmwareWarrantyDatePropertyProxy")]
  public static extern void delete_ISensorFirmwareWarrantyDatePropertyProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ISensorModelPropertyProxy")]
  public static extern void delete_ISensorModelPropertyProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ISensorNamePropertyProxy")]
  public static extern void delete_ISensorNamePropertyProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ISensorPropertyProxy")]
  public static extern void delete_ISensorPropertyProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ISensorProxy")]
  public static extern void delete_ISensorProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ISensorSerialNumberPropertyProxy")]
  public static extern void delete_ISensorSerialNumberPropertyProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ISerialCommunicatorProxy")]
  public static extern void delete_ISerialCommunicatorProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IStreamingStateChangedListenerProxy")]
  public static extern void delete_IStreamingStateChangedListenerProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IStringSensorProperty")]
  public static extern void delete_IStringSensorProperty(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ISubscriptionProxy")]
  public static extern void delete_ISubscriptionProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ITCPCommunicatorProxy")]
  public static extern void delete_ITCPCommunicatorProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_ITiltCalibrationProxy")]
  public static extern void delete_ITiltCalibrationProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IWifiParameterChannelProxy")]
  public static extern void delete_IWifiParameterChannelProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IWifiParameterEncryptionProxy")]
  public static extern void delete_IWifiParameterEncryptionProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IWifiParameterProxy")]
  public static extern void delete_IWifiParameterProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IWifiParameterRestrictionsProxy")]
  public static extern void delete_IWifiParameterRestrictionsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_IWifiParameterSSIDProxy")]
  public static extern void delete_IWifiParameterSSIDProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_OneByteLuminanceProxy")]
  public static extern void delete_OneByteLuminanceProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_PowerSourceEventProxy")]
  public static extern void delete_PowerSourceEventProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_RGBColorModelProxy")]
  public static extern void delete_RGBColorModelProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_Spherical3DPointProxy")]
  public static extern void delete_Spherical3DPointProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_SphericalAnglesProxy")]
  public static extern void delete_SphericalAnglesProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_StartupModeVector")]
  public static extern void delete_StartupModeVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_StreamingStateChangedEventProxy")]
  public static extern void delete_StreamingStateChangedEventProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_SubscriptionTypeVector")]
  public static extern void delete_SubscriptionTypeVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_TimeEstimateProxy")]
  public static extern void delete_TimeEstimateProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_WifiParameterTypeVector")]
  public static extern void delete_WifiParameterTypeVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_WifiParameterVector")]
  public static extern void delete_WifiParameterVector(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_delete_WifiSettingsProxy")]
  public static extern void delete_WifiSettingsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_DisconnectModeVector_getitem")]
  public static extern int DisconnectModeVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_DisconnectModeVector_size")]
  public static extern uint DisconnectModeVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_EncryptionTypeVector_getitem")]
  public static extern int EncryptionTypeVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_EncryptionTypeVector_size")]
  public static extern uint EncryptionTypeVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_getDriverManagerInstance")]
  public static extern IntPtr getDriverManagerInstance();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesProxy_add__SWIG_0")]
  public static extern IntPtr HaVaAnglesProxy_add__SWIG_0(HandleRef jarg1, double jarg2, double jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesProxy_add__SWIG_1")]
  public static extern IntPtr HaVaAnglesProxy_add__SWIG_1(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesProxy_clone")]
  public static extern IntPtr HaVaAnglesProxy_clone(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesProxy_getHorizontalAngle")]
  public static extern double HaVaAnglesProxy_getHorizontalAngle(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesProxy_getNormalizedRadianAngle")]
  public static extern double HaVaAnglesProxy_getNormalizedRadianAngle(double jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesProxy_getVerticalAngle")]
  public static extern double HaVaAnglesProxy_getVerticalAngle(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesProxy_isEmpty")]
  public static extern bool HaVaAnglesProxy_isEmpty(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesProxy_setHorizontalAngle")]
  public static extern void HaVaAnglesProxy_setHorizontalAngle(HandleRef jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesProxy_setVerticalAngle")]
  public static extern void HaVaAnglesProxy_setVerticalAngle(HandleRef jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_Add")]
  public static extern void HaVaAnglesVector_Add(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_AddRange")]
  public static extern void HaVaAnglesVector_AddRange(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_capacity")]
  public static extern uint HaVaAnglesVector_capacity(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_Clear")]
  public static extern void HaVaAnglesVector_Clear(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_Contains")]
  public static extern bool HaVaAnglesVector_Contains(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_getitem")]
  public static extern IntPtr HaVaAnglesVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_getitemcopy")]
  public static extern IntPtr HaVaAnglesVector_getitemcopy(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_GetRange")]
  public static extern IntPtr HaVaAnglesVector_GetRange(HandleRef jarg1, int jarg2, int jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_IndexOf")]
  public static extern int HaVaAnglesVector_IndexOf(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_Insert")]
  public static extern void HaVaAnglesVector_Insert(HandleRef jarg1, int jarg2, HandleRef jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_InsertRange")]
  public static extern void HaVaAnglesVector_InsertRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_LastIndexOf")]
  public static extern int HaVaAnglesVector_LastIndexOf(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_Remove")]
  public static extern bool HaVaAnglesVector_Remove(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_RemoveAt")]
  public static extern void HaVaAnglesVector_RemoveAt(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_RemoveRange")]
  public static extern void HaVaAnglesVector_RemoveRange(HandleRef jarg1, int jarg2, int jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_Repeat")]
  public static extern IntPtr HaVaAnglesVector_Repeat(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_reserve")]
  public static extern void HaVaAnglesVector_reserve(HandleRef jarg1, uint jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_Reverse__SWIG_0")]
  public static extern void HaVaAnglesVector_Reverse__SWIG_0(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_Reverse__SWIG_1")]
  public static extern void HaVaAnglesVector_Reverse__SWIG_1(HandleRef jarg1, int jarg2, int jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_setitem")]
  public static extern void HaVaAnglesVector_setitem(HandleRef jarg1, int jarg2, HandleRef jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_SetRange")]
  public static extern void HaVaAnglesVector_SetRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_HaVaAnglesVector_size")]
  public static extern uint HaVaAnglesVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_I2DPointProxy_getCartesian2DPoint")]
  public static extern IntPtr I2DPointProxy_getCartesian2DPoint(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_I2DPointProxy_getColor")]
  public static extern IntPtr I2DPointProxy_getColor(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_I2DPointProxy_getLuminance")]
  public static extern IntPtr I2DPointProxy_getLuminance(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_I3DPointProxy_getCartesian3DPoint")]
  public static extern IntPtr I3DPointProxy_getCartesian3DPoint(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_I3DPointProxy_getSpherical3DPoint")]
  public static extern IntPtr I3DPointProxy_getSpherical3DPoint(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_I3DPointProxy_SWIGUpcast")]
  public static extern IntPtr I3DPointProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IActiveCalibrationChangedListenerProxy_activeCalibrationTypeChanged")]
  public static extern void IActiveCalibrationChangedListenerProxy_activeCalibrationTypeChanged(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IActiveCalibrationChangedListenerProxy_director_connect")]
  public static extern void IActiveCalibrationChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IActiveCalibrationChangedListenerProxy.SwigDelegateIActiveCalibrationChangedListenerProxy_0 jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseProxy_director_connect")]
  public static extern void IApplicationLicenseProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseProxy.SwigDelegateIApplicationLicenseProxy_0 jarg2, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseProxy.SwigDelegateIApplicationLicenseProxy_1 jarg3, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseProxy.SwigDelegateIApplicationLicenseProxy_2 jarg4, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseProxy.SwigDelegateIApplicationLicenseProxy_3 jarg5, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseProxy.SwigDelegateIApplicationLicenseProxy_4 jarg6, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseProxy.SwigDelegateIApplicationLicenseProxy_5 jarg7);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseProxy_getApplicationId")]
  public static extern string IApplicationLicenseProxy_getApplicationId(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseProxy_getHostSerialNumber")]
  public static extern string IApplicationLicenseProxy_getHostSerialNumber(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseProxy_getLicenseType")]
  public static extern int IApplicationLicenseProxy_getLicenseType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseProxy_isGNSSAdvancedAllowed")]
  public static extern bool IApplicationLicenseProxy_isGNSSAdvancedAllowed(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseProxy_isSensorDriverAllowed")]
  public static extern bool IApplicationLicenseProxy_isSensorDriverAllowed(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseProxy_isTotalStationAdvancedAllowed")]
  public static extern bool IApplicationLicenseProxy_isTotalStationAdvancedAllowed(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseV2Proxy_addLicenseFileChangedNotificationCallback")]
  public static extern void IApplicationLicenseV2Proxy_addLicenseFileChangedNotificationCallback(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseV2Proxy_director_connect")]
  public static extern void IApplicationLicenseV2Proxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseV2Proxy.SwigDelegateIApplicationLicenseV2Proxy_0 jarg2, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseV2Proxy.SwigDelegateIApplicationLicenseV2Proxy_1 jarg3, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseV2Proxy.SwigDelegateIApplicationLicenseV2Proxy_2 jarg4, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseV2Proxy.SwigDelegateIApplicationLicenseV2Proxy_3 jarg5, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseV2Proxy.SwigDelegateIApplicationLicenseV2Proxy_4 jarg6, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseV2Proxy.SwigDelegateIApplicationLicenseV2Proxy_5 jarg7, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseV2Proxy.SwigDelegateIApplicationLicenseV2Proxy_6 jarg8, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseV2Proxy.SwigDelegateIApplicationLicenseV2Proxy_7 jarg9, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseV2Proxy.SwigDelegateIApplicationLicenseV2Proxy_8 jarg10, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IApplicationLicenseV2Proxy.SwigDelegateIApplicationLicenseV2Proxy_9 jarg11);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseV2Proxy_getBrimetoId")]
  public static extern string IApplicationLicenseV2Proxy_getBrimetoId(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseV2Proxy_getEncryptedLicense")]
  public static extern string IApplicationLicenseV2Proxy_getEncryptedLicense(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseV2Proxy_removeLicenseFileChangedNotificationCallback")]
  public static extern void IApplicationLicenseV2Proxy_removeLicenseFileChangedNotificationCallback(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IApplicationLicenseV2Proxy_SWIGUpcast")]
  public static extern IntPtr IApplicationLicenseV2Proxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBatteryProxy_getBatteryChargingState")]
  public static extern int IBatteryProxy_getBatteryChargingState(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBatteryProxy_getBatteryState")]
  public static extern int IBatteryProxy_getBatteryState(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBatteryProxy_getLevel")]
  public static extern int IBatteryProxy_getLevel(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBatteryProxy_SWIGUpcast")]
  public static extern IntPtr IBatteryProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBoolSensorProperty_getValue")]
  public static extern bool IBoolSensorProperty_getValue(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBoolSensorProperty_SWIGUpcast")]
  public static extern IntPtr IBoolSensorProperty_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecAuthenticationProxy_getAuthentication")]
  public static extern IntPtr IBrasatecAuthenticationProxy_getAuthentication(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecAuthenticationProxy_getAuthenticationPin")]
  public static extern string IBrasatecAuthenticationProxy_getAuthenticationPin(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecAuthenticationProxy_getAuthenticationPuk")]
  public static extern string IBrasatecAuthenticationProxy_getAuthenticationPuk(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecAuthenticationProxy_setAuthenticationPin")]
  public static extern void IBrasatecAuthenticationProxy_setAuthenticationPin(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecAuthenticationProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecAuthenticationProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecCalibrationProxy_addActiveCalibrationChangeListener")]
  public static extern void IBrasatecCalibrationProxy_addActiveCalibrationChangeListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecCalibrationProxy_getActiveCalibrationType")]
  public static extern int IBrasatecCalibrationProxy_getActiveCalibrationType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecCalibrationProxy_getBrasatecCalibration")]
  public static extern IntPtr IBrasatecCalibrationProxy_getBrasatecCalibration(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecCalibrationProxy_getCalibration")]
  public static extern IntPtr IBrasatecCalibrationProxy_getCalibration(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecCalibrationProxy_hasCalibration")]
  public static extern bool IBrasatecCalibrationProxy_hasCalibration(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecCalibrationProxy_listSupportedCalibrations")]
  public static extern IntPtr IBrasatecCalibrationProxy_listSupportedCalibrations(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecCalibrationProxy_removeActiveCalibrationChangeListener")]
  public static extern void IBrasatecCalibrationProxy_removeActiveCalibrationChangeListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecCalibrationProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecCalibrationProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecChangeKeyValueProxy_getBrasatecChangeKeyValue")]
  public static extern IntPtr IBrasatecChangeKeyValueProxy_getBrasatecChangeKeyValue(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecChangeKeyValueProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecChangeKeyValueProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecCorrectionValuesProxy_getBrasatecCorrectionValues")]
  public static extern IntPtr IBrasatecCorrectionValuesProxy_getBrasatecCorrectionValues(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecCorrectionValuesProxy_getError")]
  public static extern IntPtr IBrasatecCorrectionValuesProxy_getError(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecCorrectionValuesProxy_isSupported")]
  public static extern bool IBrasatecCorrectionValuesProxy_isSupported(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecCorrectionValuesProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecCorrectionValuesProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecDiagnosticsProxy_addRawMessageListener")]
  public static extern void IBrasatecDiagnosticsProxy_addRawMessageListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecDiagnosticsProxy_getBrasatecDiagnostics")]
  public static extern IntPtr IBrasatecDiagnosticsProxy_getBrasatecDiagnostics(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecDiagnosticsProxy_removeRawMessageListener")]
  public static extern void IBrasatecDiagnosticsProxy_removeRawMessageListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecDiagnosticsProxy_sendGetCommand")]
  public static extern uint IBrasatecDiagnosticsProxy_sendGetCommand(HandleRef jarg1, uint jarg2, byte[] jarg3, uint jarg4, uint jarg5, byte[] jarg6, uint jarg7);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecDiagnosticsProxy_sendSetCommand")]
  public static extern void IBrasatecDiagnosticsProxy_sendSetCommand(HandleRef jarg1, uint jarg2, byte[] jarg3, uint jarg4, uint jarg5);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecDiagnosticsProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecDiagnosticsProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecFirmwareUpdateProxy_addProgressListener")]
  public static extern void IBrasatecFirmwareUpdateProxy_addProgressListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecFirmwareUpdateProxy_cancelFirmwareUpdate")]
  public static extern void IBrasatecFirmwareUpdateProxy_cancelFirmwareUpdate(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecFirmwareUpdateProxy_firmwareUpdate")]
  public static extern void IBrasatecFirmwareUpdateProxy_firmwareUpdate(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecFirmwareUpdateProxy_getBrasatecFirmwareUpdate")]
  public static extern IntPtr IBrasatecFirmwareUpdateProxy_getBrasatecFirmwareUpdate(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecFirmwareUpdateProxy_removeProgressListener")]
  public static extern void IBrasatecFirmwareUpdateProxy_removeProgressListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecFirmwareUpdateProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecFirmwareUpdateProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecInstrumentAccuraciesProxy_getAccuracy")]
  public static extern IntPtr IBrasatecInstrumentAccuraciesProxy_getAccuracy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecInstrumentAccuraciesProxy_getInstrumentAccuracies")]
  public static extern IntPtr IBrasatecInstrumentAccuraciesProxy_getInstrumentAccuracies(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecInstrumentAccuraciesProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecInstrumentAccuraciesProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecInstrumentEdmRangeProxy_getInstrumentEdmRange__SWIG_0")]
  public static extern IntPtr IBrasatecInstrumentEdmRangeProxy_getInstrumentEdmRange__SWIG_0(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecInstrumentEdmRangeProxy_getInstrumentEdmRange__SWIG_1")]
  public static extern IntPtr IBrasatecInstrumentEdmRangeProxy_getInstrumentEdmRange__SWIG_1(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecInstrumentEdmRangeProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecInstrumentEdmRangeProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecInterfaceProviderProxy_getInterface")]
  public static extern IntPtr IBrasatecInterfaceProviderProxy_getInterface(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecInterfaceProviderProxy_isInterfaceTypeSupported")]
  public static extern bool IBrasatecInterfaceProviderProxy_isInterfaceTypeSupported(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecInterfaceProviderProxy_listSupportedInterfaces")]
  public static extern IntPtr IBrasatecInterfaceProviderProxy_listSupportedInterfaces(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecInterfaceProxy_getInterfaceType")]
  public static extern int IBrasatecInterfaceProxy_getInterfaceType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecPowerProxy_addCurrentPowerSourceChangedListener")]
  public static extern void IBrasatecPowerProxy_addCurrentPowerSourceChangedListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecPowerProxy_getBrasatecPower")]
  public static extern IntPtr IBrasatecPowerProxy_getBrasatecPower(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecPowerProxy_getCurrentPowersource")]
  public static extern IntPtr IBrasatecPowerProxy_getCurrentPowersource(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecPowerProxy_getPowerSources")]
  public static extern IntPtr IBrasatecPowerProxy_getPowerSources(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecPowerProxy_removeCurrentPowerSourceChangedListener")]
  public static extern void IBrasatecPowerProxy_removeCurrentPowerSourceChangedListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecPowerProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecPowerProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSensorNameProxy_getBrasatecSensorName")]
  public static extern IntPtr IBrasatecSensorNameProxy_getBrasatecSensorName(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSensorNameProxy_getName")]
  public static extern string IBrasatecSensorNameProxy_getName(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSensorNameProxy_setName")]
  public static extern void IBrasatecSensorNameProxy_setName(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSensorNameProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecSensorNameProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSensorPropertiesProxy_getBrasatecSensorProperties")]
  public static extern IntPtr IBrasatecSensorPropertiesProxy_getBrasatecSensorProperties(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSensorPropertiesProxy_getProperty")]
  public static extern IntPtr IBrasatecSensorPropertiesProxy_getProperty(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSensorPropertiesProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecSensorPropertiesProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecStartupConfigurationProxy_getBrasatecStartupConfiguration")]
  public static extern IntPtr IBrasatecStartupConfigurationProxy_getBrasatecStartupConfiguration(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecStartupConfigurationProxy_getStartupMode")]
  public static extern int IBrasatecStartupConfigurationProxy_getStartupMode(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecStartupConfigurationProxy_isSupported")]
  public static extern bool IBrasatecStartupConfigurationProxy_isSupported(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecStartupConfigurationProxy_listSupportedStartupModes")]
  public static extern IntPtr IBrasatecStartupConfigurationProxy_listSupportedStartupModes(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecStartupConfigurationProxy_setStartupMode")]
  public static extern void IBrasatecStartupConfigurationProxy_setStartupMode(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecStartupConfigurationProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecStartupConfigurationProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSubscriptionsProxy_getBrasatecSubscriptions")]
  public static extern IntPtr IBrasatecSubscriptionsProxy_getBrasatecSubscriptions(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSubscriptionsProxy_getSubscription")]
  public static extern IntPtr IBrasatecSubscriptionsProxy_getSubscription(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSubscriptionsProxy_hasSubscription")]
  public static extern bool IBrasatecSubscriptionsProxy_hasSubscription(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSubscriptionsProxy_listSupportedSubscriptionTypes")]
  public static extern IntPtr IBrasatecSubscriptionsProxy_listSupportedSubscriptionTypes(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSubscriptionsProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecSubscriptionsProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSystemStatusProxy_getBrasatecSystemStatus")]
  public static extern IntPtr IBrasatecSystemStatusProxy_getBrasatecSystemStatus(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecSystemStatusProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecSystemStatusProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecWifiConfigurationProxy_CreateWifiParameter")]
  public static extern IntPtr IBrasatecWifiConfigurationProxy_CreateWifiParameter(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecWifiConfigurationProxy_getBrasatecWifiConfiguration")]
  public static extern IntPtr IBrasatecWifiConfigurationProxy_getBrasatecWifiConfiguration(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecWifiConfigurationProxy_GetWifiSettings")]
  public static extern IntPtr IBrasatecWifiConfigurationProxy_GetWifiSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecWifiConfigurationProxy_isSupported")]
  public static extern bool IBrasatecWifiConfigurationProxy_isSupported(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecWifiConfigurationProxy_ListSupportedWifiParameterTypes")]
  public static extern IntPtr IBrasatecWifiConfigurationProxy_ListSupportedWifiParameterTypes(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecWifiConfigurationProxy_SetWifiSettings")]
  public static extern void IBrasatecWifiConfigurationProxy_SetWifiSettings(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IBrasatecWifiConfigurationProxy_SWIGUpcast")]
  public static extern IntPtr IBrasatecWifiConfigurationProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationContainerProxy_addCalibrationStepChangedListener")]
  public static extern void ICalibrationContainerProxy_addCalibrationStepChangedListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationContainerProxy_createParameter")]
  public static extern IntPtr ICalibrationContainerProxy_createParameter(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationContainerProxy_getCalibrationRequirement")]
  public static extern IntPtr ICalibrationContainerProxy_getCalibrationRequirement(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationContainerProxy_getSteps")]
  public static extern IntPtr ICalibrationContainerProxy_getSteps(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationContainerProxy_getType")]
  public static extern int ICalibrationContainerProxy_getType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationContainerProxy_isSupported")]
  public static extern bool ICalibrationContainerProxy_isSupported(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationContainerProxy_listSupportedCalibrationParameterTypes")]
  public static extern IntPtr ICalibrationContainerProxy_listSupportedCalibrationParameterTypes(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationContainerProxy_listSupportedCalibrationRequirementTypes")]
  public static extern IntPtr ICalibrationContainerProxy_listSupportedCalibrationRequirementTypes(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationContainerProxy_onCalibrationStepChanged")]
  public static extern void ICalibrationContainerProxy_onCalibrationStepChanged(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationContainerProxy_removeCalibrationStepChangedListener")]
  public static extern void ICalibrationContainerProxy_removeCalibrationStepChangedListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationContainerProxy_runCalibrationBlocking")]
  public static extern void ICalibrationContainerProxy_runCalibrationBlocking(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationContainerProxy_setSteps")]
  public static extern void ICalibrationContainerProxy_setSteps(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationParameterIgnoreWarningProxy_getCalibrationParameterType")]
  public static extern int ICalibrationParameterIgnoreWarningProxy_getCalibrationParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationParameterIgnoreWarningProxy_getIgnore")]
  public static extern bool ICalibrationParameterIgnoreWarningProxy_getIgnore(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationParameterIgnoreWarningProxy_setIgnore")]
  public static extern void ICalibrationParameterIgnoreWarningProxy_setIgnore(HandleRef jarg1, bool jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationParameterProxy_getCalibrationParameterIgnoreWarning")]
  public static extern IntPtr ICalibrationParameterProxy_getCalibrationParameterIgnoreWarning(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationParameterProxy_getCalibrationParameterType")]
  public static extern int ICalibrationParameterProxy_getCalibrationParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationParameterVector_Add")]
  public static extern void ICalibrationParameterVector_Add(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationParameterVector_Clear")]
  public static extern void ICalibrationParameterVector_Clear(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationParameterVector_getitem")]
  public static extern IntPtr ICalibrationParameterVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationParameterVector_size")]
  public static extern uint ICalibrationParameterVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationProgressListenerProxy_director_connect")]
  public static extern void ICalibrationProgressListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationProgressListenerProxy.SwigDelegateICalibrationProgressListenerProxy_0 jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationProgressListenerProxy_onCalibrationProgressUpdate")]
  public static extern void ICalibrationProgressListenerProxy_onCalibrationProgressUpdate(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationRequirementProxy_getType")]
  public static extern int ICalibrationRequirementProxy_getType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationResultProxy_getCalibrationResultType")]
  public static extern int ICalibrationResultProxy_getCalibrationResultType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationResultsListenerProxy_calibrationResults")]
  public static extern void ICalibrationResultsListenerProxy_calibrationResults(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationResultsListenerProxy_director_connect")]
  public static extern void ICalibrationResultsListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationResultsListenerProxy.SwigDelegateICalibrationResultsListenerProxy_0 jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationResultVector_getitem")]
  public static extern IntPtr ICalibrationResultVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationResultVector_size")]
  public static extern uint ICalibrationResultVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStateChangedListenerProxy_calibrationStateChanged")]
  public static extern void ICalibrationStateChangedListenerProxy_calibrationStateChanged(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStateChangedListenerProxy_director_connect")]
  public static extern void ICalibrationStateChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationStateChangedListenerProxy.SwigDelegateICalibrationStateChangedListenerProxy_0 jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepAutomaticProxy_getAutomaticAction")]
  public static extern int ICalibrationStepAutomaticProxy_getAutomaticAction(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepAutomaticProxy_SWIGUpcast")]
  public static extern IntPtr ICalibrationStepAutomaticProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepChangedListenerProxy_calibrationStepChanged")]
  public static extern void ICalibrationStepChangedListenerProxy_calibrationStepChanged(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepChangedListenerProxy_director_connect")]
  public static extern void ICalibrationStepChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationStepChangedListenerProxy.SwigDelegateICalibrationStepChangedListenerProxy_0 jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepManualProxy_getManualAction")]
  public static extern int ICalibrationStepManualProxy_getManualAction(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepManualProxy_SWIGUpcast")]
  public static extern IntPtr ICalibrationStepManualProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_addCalibrationProgressListener")]
  public static extern void ICalibrationStepProxy_addCalibrationProgressListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_addCalibrationStateChangedListener")]
  public static extern void ICalibrationStepProxy_addCalibrationStateChangedListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_cancel")]
  public static extern void ICalibrationStepProxy_cancel(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_confirm")]
  public static extern void ICalibrationStepProxy_confirm(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_getCalibrationStepAutomatic")]
  public static extern IntPtr ICalibrationStepProxy_getCalibrationStepAutomatic(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_getCalibrationStepManual")]
  public static extern IntPtr ICalibrationStepProxy_getCalibrationStepManual(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_getCalibrationStepResult")]
  public static extern IntPtr ICalibrationStepProxy_getCalibrationStepResult(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_getState")]
  public static extern int ICalibrationStepProxy_getState(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_getType")]
  public static extern int ICalibrationStepProxy_getType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_isCanceled")]
  public static extern bool ICalibrationStepProxy_isCanceled(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_isConfirmed")]
  public static extern bool ICalibrationStepProxy_isConfirmed(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_isProgressUpdateSupported")]
  public static extern bool ICalibrationStepProxy_isProgressUpdateSupported(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_prepare")]
  public static extern void ICalibrationStepProxy_prepare(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_removeCalibrationProgressListener")]
  public static extern void ICalibrationStepProxy_removeCalibrationProgressListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_removeCalibrationStateChangedListener")]
  public static extern void ICalibrationStepProxy_removeCalibrationStateChangedListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_reset")]
  public static extern void ICalibrationStepProxy_reset(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_runAction")]
  public static extern void ICalibrationStepProxy_runAction(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepProxy_setState")]
  public static extern void ICalibrationStepProxy_setState(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepResultProxy_getCalibrationResult")]
  public static extern IntPtr ICalibrationStepResultProxy_getCalibrationResult(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepResultProxy_getCalibrationResults")]
  public static extern IntPtr ICalibrationStepResultProxy_getCalibrationResults(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepResultProxy_hasCalibrationResult")]
  public static extern bool ICalibrationStepResultProxy_hasCalibrationResult(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepResultProxy_SWIGUpcast")]
  public static extern IntPtr ICalibrationStepResultProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepVector_getitem")]
  public static extern IntPtr ICalibrationStepVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICalibrationStepVector_size")]
  public static extern uint ICalibrationStepVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IColorProxy_getRGBColorModel")]
  public static extern IntPtr IColorProxy_getRGBColorModel(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICommunicatorProxy_addConnectionStateChangedListener")]
  public static extern void ICommunicatorProxy_addConnectionStateChangedListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICommunicatorProxy_cancelConnect")]
  public static extern bool ICommunicatorProxy_cancelConnect(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICommunicatorProxy_connect")]
  public static extern bool ICommunicatorProxy_connect(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICommunicatorProxy_director_connect")]
  public static extern void ICommunicatorProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICommunicatorProxy.ConnectCallback jarg2, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICommunicatorProxy.CancelConnectCallback jarg3, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICommunicatorProxy.DisconnectCallback jarg4, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICommunicatorProxy.AddConnectionStateChangedListenerCallback jarg5, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICommunicatorProxy.RemoveConnectionStateChangedListenerCallback jarg6, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICommunicatorProxy.GetConnectionStateCallback jarg7, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICommunicatorProxy.PushMessageCallback jarg8, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICommunicatorProxy.SetMessageReceivedListenerCallback jarg9, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICommunicatorProxy.OnNewMessageReceivedCallback jarg10);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICommunicatorProxy_disconnect")]
  public static extern bool ICommunicatorProxy_disconnect(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICommunicatorProxy_getConnectionState")]
  public static extern int ICommunicatorProxy_getConnectionState(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICommunicatorProxy_onNewMessageReceived")]
  public static extern void ICommunicatorProxy_onNewMessageReceived(HandleRef jarg1, byte[] jarg2, int jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICommunicatorProxy_pushMessage")]
  public static extern void ICommunicatorProxy_pushMessage(HandleRef jarg1, byte[] jarg2, int jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICommunicatorProxy_removeConnectionStateChangedListener")]
  public static extern void ICommunicatorProxy_removeConnectionStateChangedListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICommunicatorProxy_setMessageReceivedListener")]
  public static extern void ICommunicatorProxy_setMessageReceivedListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterBluetoothSettingsProxy_getAddress")]
  public static extern string IConnectionParameterBluetoothSettingsProxy_getAddress(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterBluetoothSettingsProxy_getConnectionParameterType")]
  public static extern int IConnectionParameterBluetoothSettingsProxy_getConnectionParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterBluetoothSettingsProxy_setAddress")]
  public static extern void IConnectionParameterBluetoothSettingsProxy_setAddress(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterBluetoothSettingsProxy_SWIGUpcast")]
  public static extern IntPtr IConnectionParameterBluetoothSettingsProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterDiagnosticSettingsProxy_getConnectionParameterType")]
  public static extern int IConnectionParameterDiagnosticSettingsProxy_getConnectionParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterDiagnosticSettingsProxy_set")]
  public static extern void IConnectionParameterDiagnosticSettingsProxy_set(HandleRef jarg1, string jarg2, string jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterDiagnosticSettingsProxy_SWIGUpcast")]
  public static extern IntPtr IConnectionParameterDiagnosticSettingsProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterExternalSettingsProxy_getCommunicator")]
  public static extern IntPtr IConnectionParameterExternalSettingsProxy_getCommunicator(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterExternalSettingsProxy_setCommunicator")]
  public static extern void IConnectionParameterExternalSettingsProxy_setCommunicator(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterExternalSettingsProxy_SWIGUpcast")]
  public static extern IntPtr IConnectionParameterExternalSettingsProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterPinProxy_getConnectionParameterType")]
  public static extern int IConnectionParameterPinProxy_getConnectionParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterPinProxy_getPin")]
  public static extern string IConnectionParameterPinProxy_getPin(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterPinProxy_setPin")]
  public static extern void IConnectionParameterPinProxy_setPin(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterPinProxy_SWIGUpcast")]
  public static extern IntPtr IConnectionParameterPinProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getBluetoothSettings")]
  public static extern IntPtr IConnectionParameterProxy_getBluetoothSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getConnectionParameterType")]
  public static extern int IConnectionParameterProxy_getConnectionParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getDiagnosticSettings")]
  public static extern IntPtr IConnectionParameterProxy_getDiagnosticSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getExternalSettings")]
  public static extern IntPtr IConnectionParameterProxy_getExternalSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getPinSettings")]
  public static extern IntPtr IConnectionParameterProxy_getPinSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getPukSettings")]
  public static extern IntPtr IConnectionParameterProxy_getPukSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getRadioSettings")]
  public static extern IntPtr IConnectionParameterProxy_getRadioSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getSerialNumberSettings")]
  public static extern IntPtr IConnectionParameterProxy_getSerialNumberSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getSerialSettings")]
  public static extern IntPtr IConnectionParameterProxy_getSerialSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getTCPIPSettings")]
  public static extern IntPtr IConnectionParameterProxy_getTCPIPSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getUSBSettings")]
  public static extern IntPtr IConnectionParameterProxy_getUSBSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getWifiSettings")]
  public static extern IntPtr IConnectionParameterProxy_getWifiSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterPukProxy_getConnectionParameterType")]
  public static extern int IConnectionParameterPukProxy_getConnectionParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterPukProxy_getPuk")]
  public static extern string IConnectionParameterPukProxy_getPuk(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterPukProxy_setPuk")]
  public static extern void IConnectionParameterPukProxy_setPuk(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterPukProxy_SWIGUpcast")]
  public static extern IntPtr IConnectionParameterPukProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterRadioSettingsProxy_getChannel")]
  public static extern int IConnectionParameterRadioSettingsProxy_getChannel(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterRadioSettingsProxy_getChannelMaximum")]
  public static extern int IConnectionParameterRadioSettingsProxy_getChannelMaximum(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterRadioSettingsProxy_getChannelMinimum")]
  public static extern int IConnectionParameterRadioSettingsProxy_getChannelMinimum(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterRadioSettingsProxy_getConnectionParameterType")]
  public static extern int IConnectionParameterRadioSettingsProxy_getConnectionParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterRadioSettingsProxy_getNetworkId")]
  public static extern int IConnectionParameterRadioSettingsProxy_getNetworkId(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterRadioSettingsProxy_getNetworkIdMaximum")]
  public static extern int IConnectionParameterRadioSettingsProxy_getNetworkIdMaximum(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterRadioSettingsProxy_getNetworkIdMinimum")]
  public static extern int IConnectionParameterRadioSettingsProxy_getNetworkIdMinimum(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterRadioSettingsProxy_setChannel")]
  public static extern void IConnectionParameterRadioSettingsProxy_setChannel(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterRadioSettingsProxy_setNetworkId")]
  public static extern void IConnectionParameterRadioSettingsProxy_setNetworkId(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterRadioSettingsProxy_SWIGUpcast")]
  public static extern IntPtr IConnectionParameterRadioSettingsProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterSerialNumberProxy_getConnectionParameterType")]
  public static extern int IConnectionParameterSerialNumberProxy_getConnectionParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterSerialNumberProxy_getSerialNumber")]
  public static extern string IConnectionParameterSerialNumberProxy_getSerialNumber(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterSerialNumberProxy_setSerialNumber")]
  public static extern void IConnectionParameterSerialNumberProxy_setSerialNumber(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterSerialNumberProxy_SWIGUpcast")]
  public static extern IntPtr IConnectionParameterSerialNumberProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterSerialSettingsProxy_getConnectionParameterType")]
  public static extern int IConnectionParameterSerialSettingsProxy_getConnectionParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterSerialSettingsProxy_getPort")]
  public static extern int IConnectionParameterSerialSettingsProxy_getPort(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterSerialSettingsProxy_setPort")]
  public static extern void IConnectionParameterSerialSettingsProxy_setPort(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterSerialSettingsProxy_SWIGUpcast")]
  public static extern IntPtr IConnectionParameterSerialSettingsProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterTCPIPSettingsProxy_getConnectionParameterType")]
  public static extern int IConnectionParameterTCPIPSettingsProxy_getConnectionParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterTCPIPSettingsProxy_getIPV4Address")]
  public static extern string IConnectionParameterTCPIPSettingsProxy_getIPV4Address(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterTCPIPSettingsProxy_getTCPIPPort")]
  public static extern int IConnectionParameterTCPIPSettingsProxy_getTCPIPPort(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterTCPIPSettingsProxy_setIPV4Address")]
  public static extern void IConnectionParameterTCPIPSettingsProxy_setIPV4Address(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterTCPIPSettingsProxy_setTCPIPPort")]
  public static extern void IConnectionParameterTCPIPSettingsProxy_setTCPIPPort(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterTCPIPSettingsProxy_SWIGUpcast")]
  public static extern IntPtr IConnectionParameterTCPIPSettingsProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterUSBSettingsProxy_getConnectionParameterType")]
  public static extern int IConnectionParameterUSBSettingsProxy_getConnectionParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterUSBSettingsProxy_getProductId")]
  public static extern int IConnectionParameterUSBSettingsProxy_getProductId(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterUSBSettingsProxy_getVendorId")]
  public static extern int IConnectionParameterUSBSettingsProxy_getVendorId(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterUSBSettingsProxy_setProductId")]
  public static extern void IConnectionParameterUSBSettingsProxy_setProductId(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterUSBSettingsProxy_setVendorId")]
  public static extern void IConnectionParameterUSBSettingsProxy_setVendorId(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterUSBSettingsProxy_SWIGUpcast")]
  public static extern IntPtr IConnectionParameterUSBSettingsProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_Add")]
  public static extern void IConnectionParameterVector_Add(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_AddRange")]
  public static extern void IConnectionParameterVector_AddRange(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_capacity")]
  public static extern uint IConnectionParameterVector_capacity(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_Clear")]
  public static extern void IConnectionParameterVector_Clear(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_Contains")]
  public static extern bool IConnectionParameterVector_Contains(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_getitem")]
  public static extern IntPtr IConnectionParameterVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_getitemcopy")]
  public static extern IntPtr IConnectionParameterVector_getitemcopy(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_GetRange")]
  public static extern IntPtr IConnectionParameterVector_GetRange(HandleRef jarg1, int jarg2, int jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_IndexOf")]
  public static extern int IConnectionParameterVector_IndexOf(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_Insert")]
  public static extern void IConnectionParameterVector_Insert(HandleRef jarg1, int jarg2, HandleRef jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_InsertRange")]
  public static extern void IConnectionParameterVector_InsertRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_LastIndexOf")]
  public static extern int IConnectionParameterVector_LastIndexOf(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_Remove")]
  public static extern bool IConnectionParameterVector_Remove(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_RemoveAt")]
  public static extern void IConnectionParameterVector_RemoveAt(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_RemoveRange")]
  public static extern void IConnectionParameterVector_RemoveRange(HandleRef jarg1, int jarg2, int jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_Repeat")]
  public static extern IntPtr IConnectionParameterVector_Repeat(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_reserve")]
  public static extern void IConnectionParameterVector_reserve(HandleRef jarg1, uint jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_Reverse__SWIG_0")]
  public static extern void IConnectionParameterVector_Reverse__SWIG_0(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_Reverse__SWIG_1")]
  public static extern void IConnectionParameterVector_Reverse__SWIG_1(HandleRef jarg1, int jarg2, int jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_setitem")]
  public static extern void IConnectionParameterVector_setitem(HandleRef jarg1, int jarg2, HandleRef jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_SetRange")]
  public static extern void IConnectionParameterVector_SetRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_size")]
  public static extern uint IConnectionParameterVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterWifiSettingsProxy_getConnectionParameterType")]
  public static extern int IConnectionParameterWifiSettingsProxy_getConnectionParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterWifiSettingsProxy_getIPV4Address")]
  public static extern string IConnectionParameterWifiSettingsProxy_getIPV4Address(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterWifiSettingsProxy_getTCPIPPort")]
  public static extern int IConnectionParameterWifiSettingsProxy_getTCPIPPort(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterWifiSettingsProxy_setIPV4Address")]
  public static extern void IConnectionParameterWifiSettingsProxy_setIPV4Address(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterWifiSettingsProxy_setTCPIPPort")]
  public static extern void IConnectionParameterWifiSettingsProxy_setTCPIPPort(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionParameterWifiSettingsProxy_SWIGUpcast")]
  public static extern IntPtr IConnectionParameterWifiSettingsProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionStateChangedListenerProxy_director_connect")]
  public static extern void IConnectionStateChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IConnectionStateChangedListenerProxy.SwigDelegateIConnectionStateChangedListenerProxy_0 jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IConnectionStateChangedListenerProxy_onConnectionStateChanged")]
  public static extern void IConnectionStateChangedListenerProxy_onConnectionStateChanged(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICurrentPowerSourceChangedListenerProxy_director_connect")]
  public static extern void ICurrentPowerSourceChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICurrentPowerSourceChangedListenerProxy.SwigDelegateICurrentPowerSourceChangedListenerProxy_0 jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ICurrentPowerSourceChangedListenerProxy_onCurrentPowerSourceChanged")]
  public static extern void ICurrentPowerSourceChangedListenerProxy_onCurrentPowerSourceChanged(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverInformationProxy_getCopyright")]
  public static extern string IDriverInformationProxy_getCopyright(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverInformationProxy_getDisplayName")]
  public static extern string IDriverInformationProxy_getDisplayName(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverInformationProxy_getLicenseName")]
  public static extern string IDriverInformationProxy_getLicenseName(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverInformationProxy_getUniqueId")]
  public static extern string IDriverInformationProxy_getUniqueId(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverInformationProxy_getVersion")]
  public static extern string IDriverInformationProxy_getVersion(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverManagerProxy_freeDriver")]
  public static extern void IDriverManagerProxy_freeDriver(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverManagerProxy_freeSensor")]
  public static extern void IDriverManagerProxy_freeSensor(HandleRef jarg1, HandleRef jarg2, HandleRef jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverManagerProxy_getDriverLogFilePath")]
  public static extern string IDriverManagerProxy_getDriverLogFilePath(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverManagerProxy_getSerialNumber")]
  public static extern string IDriverManagerProxy_getSerialNumber(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverManagerProxy_loadDriver")]
  public static extern IntPtr IDriverManagerProxy_loadDriver(HandleRef jarg1, string jarg2, HandleRef jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverManagerProxy_login__SWIG_0")]
  public static extern void IDriverManagerProxy_login__SWIG_0(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverManagerProxy_login__SWIG_1")]
  public static extern void IDriverManagerProxy_login__SWIG_1(HandleRef jarg1, string jarg2, string jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverManagerProxy_setDriverLogFilePath")]
  public static extern void IDriverManagerProxy_setDriverLogFilePath(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverProxy_createSensor")]
  public static extern IntPtr IDriverProxy_createSensor(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverProxy_destroySensor")]
  public static extern void IDriverProxy_destroySensor(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverProxy_getApplicationLicense")]
  public static extern IntPtr IDriverProxy_getApplicationLicense(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverProxy_getDriverInformation")]
  public static extern IntPtr IDriverProxy_getDriverInformation(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverProxy_getLogFilePath")]
  public static extern string IDriverProxy_getLogFilePath(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverProxy_setApplicationLicense")]
  public static extern void IDriverProxy_setApplicationLicense(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IDriverProxy_setLogFilePath")]
  public static extern void IDriverProxy_setLogFilePath(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IEventReceivedListenerProxy_onEventReceived")]
  public static extern void IEventReceivedListenerProxy_onEventReceived(HandleRef jarg1, uint jarg2, uint jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IExternalPowerProxy_getExternalPowerState")]
  public static extern int IExternalPowerProxy_getExternalPowerState(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IExternalPowerProxy_SWIGUpcast")]
  public static extern IntPtr IExternalPowerProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFirmwareUpdateProgressListenerProxy_director_connect")]
  public static extern void IFirmwareUpdateProgressListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFirmwareUpdateProgressListenerProxy.SwigDelegateIFirmwareUpdateProgressListenerProxy_0 jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFirmwareUpdateProgressListenerProxy_onFirmwareUpdateProgress")]
  public static extern void IFirmwareUpdateProgressListenerProxy_onFirmwareUpdateProgress(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFirmwareUpdateRecommendedPropertyProxy_SWIGUpcast")]
  public static extern IntPtr IFirmwareUpdateRecommendedPropertyProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameBoundsProxy_getBoundingFrame")]
  public static extern IntPtr IFrameBoundsProxy_getBoundingFrame(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameBoundsProxy_getHorizontalSpan")]
  public static extern double IFrameBoundsProxy_getHorizontalSpan(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameBoundsProxy_getVerticalSpan")]
  public static extern double IFrameBoundsProxy_getVerticalSpan(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameDomeProxy_getVerticalAngle")]
  public static extern double IFrameDomeProxy_getVerticalAngle(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameDomeProxy_setVerticalAngle")]
  public static extern void IFrameDomeProxy_setVerticalAngle(HandleRef jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameDomeProxy_SWIGUpcast")]
  public static extern IntPtr IFrameDomeProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameFullProxy_SWIGUpcast")]
  public static extern IntPtr IFrameFullProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFramePlanarProxy_SWIGUpcast")]
  public static extern IntPtr IFramePlanarProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFramePolygonalProxy_getVertexList")]
  public static extern IntPtr IFramePolygonalProxy_getVertexList(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFramePolygonalProxy_setVertexList")]
  public static extern void IFramePolygonalProxy_setVertexList(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFramePolygonalProxy_SWIGUpcast")]
  public static extern IntPtr IFramePolygonalProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameProxy_clone")]
  public static extern IntPtr IFrameProxy_clone(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameProxy_equals")]
  public static extern bool IFrameProxy_equals(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameProxy_getFrameBounds")]
  public static extern IntPtr IFrameProxy_getFrameBounds(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameProxy_getFrameDome")]
  public static extern IntPtr IFrameProxy_getFrameDome(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameProxy_getFrameFull")]
  public static extern IntPtr IFrameProxy_getFrameFull(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameProxy_getFramePlanar")]
  public static extern IntPtr IFrameProxy_getFramePlanar(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameProxy_getFramePolygonal")]
  public static extern IntPtr IFrameProxy_getFramePolygonal(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameProxy_getFrameRectangular")]
  public static extern IntPtr IFrameProxy_getFrameRectangular(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameProxy_getFrameRing")]
  public static extern IntPtr IFrameProxy_getFrameRing(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameProxy_getFrameType")]
  public static extern int IFrameProxy_getFrameType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameProxy_getFrameVerticalLimits")]
  public static extern IntPtr IFrameProxy_getFrameVerticalLimits(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRectangularProxy_getLowerRightCorner")]
  public static extern IntPtr IFrameRectangularProxy_getLowerRightCorner(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRectangularProxy_getUpperLeftCorner")]
  public static extern IntPtr IFrameRectangularProxy_getUpperLeftCorner(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRectangularProxy_setOppositeCorners")]
  public static extern void IFrameRectangularProxy_setOppositeCorners(HandleRef jarg1, HandleRef jarg2, HandleRef jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRectangularProxy_SWIGUpcast")]
  public static extern IntPtr IFrameRectangularProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRingProxy_getInnerVertexList")]
  public static extern IntPtr IFrameRingProxy_getInnerVertexList(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRingProxy_getLowerHaVaAngle")]
  public static extern IntPtr IFrameRingProxy_getLowerHaVaAngle(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRingProxy_getStartVerticalAngle")]
  public static extern double IFrameRingProxy_getStartVerticalAngle(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRingProxy_getStopVerticalAngle")]
  public static extern double IFrameRingProxy_getStopVerticalAngle(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRingProxy_getUpperHaVaAngle")]
  public static extern IntPtr IFrameRingProxy_getUpperHaVaAngle(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRingProxy_setInnerVertexList")]
  public static extern void IFrameRingProxy_setInnerVertexList(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRingProxy_setLowerHaVaAngle")]
  public static extern void IFrameRingProxy_setLowerHaVaAngle(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRingProxy_setStartVerticalAngle")]
  public static extern void IFrameRingProxy_setStartVerticalAngle(HandleRef jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRingProxy_setStopVerticalAngle")]
  public static extern void IFrameRingProxy_setStopVerticalAngle(HandleRef jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRingProxy_setUpperHaVaAngle")]
  public static extern void IFrameRingProxy_setUpperHaVaAngle(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameRingProxy_SWIGUpcast")]
  public static extern IntPtr IFrameRingProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameVerticalLimitsProxy_getVerticalLimitMax")]
  public static extern double IFrameVerticalLimitsProxy_getVerticalLimitMax(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IFrameVerticalLimitsProxy_getVerticalLimitMin")]
  public static extern double IFrameVerticalLimitsProxy_getVerticalLimitMin(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IImuCenteringAlignmentErrorProxy_getImuCenteringAlignmentError__SWIG_0")]
  public static extern IntPtr IImuCenteringAlignmentErrorProxy_getImuCenteringAlignmentError__SWIG_0(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IImuCenteringAlignmentErrorProxy_getImuCenteringAlignmentError__SWIG_1")]
  public static extern IntPtr IImuCenteringAlignmentErrorProxy_getImuCenteringAlignmentError__SWIG_1(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IImuCenteringAlignmentErrorProxy_getPitch")]
  public static extern double IImuCenteringAlignmentErrorProxy_getPitch(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IImuCenteringAlignmentErrorProxy_getRoll")]
  public static extern double IImuCenteringAlignmentErrorProxy_getRoll(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IImuCenteringAlignmentErrorProxy_getYaw")]
  public static extern double IImuCenteringAlignmentErrorProxy_getYaw(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IImuCenteringAlignmentErrorProxy_SWIGUpcast")]
  public static extern IntPtr IImuCenteringAlignmentErrorProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IInstalledMemoryPropertyProxy_SWIGUpcast")]
  public static extern IntPtr IInstalledMemoryPropertyProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IInternalBatteryProxy_SWIGUpcast")]
  public static extern IntPtr IInternalBatteryProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ILicenseChangedEventListenerProxy_director_connect")]
  public static extern void ILicenseChangedEventListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ILicenseChangedEventListenerProxy.SwigDelegateILicenseChangedEventListenerProxy_0 jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ILicenseChangedEventListenerProxy_onLicenseChangedEvent")]
  public static extern void ILicenseChangedEventListenerProxy_onLicenseChangedEvent(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ILongSensorProperty_getValue")]
  public static extern long ILongSensorProperty_getValue(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ILongSensorProperty_SWIGUpcast")]
  public static extern IntPtr ILongSensorProperty_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ILuminanceProxy_getOneByteLuminance")]
  public static extern IntPtr ILuminanceProxy_getOneByteLuminance(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IMagnetometerAlignmentProxy_getMagnetometerAlignment")]
  public static extern IntPtr IMagnetometerAlignmentProxy_getMagnetometerAlignment(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IMagnetometerAlignmentProxy_SWIGUpcast")]
  public static extern IntPtr IMagnetometerAlignmentProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IMagnetometerCalibrationProxy_getMagnetometerCalibration")]
  public static extern IntPtr IMagnetometerCalibrationProxy_getMagnetometerCalibration(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IMagnetometerCalibrationProxy_SWIGUpcast")]
  public static extern IntPtr IMagnetometerCalibrationProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IMessageReceivedListenerProxy_onMessageReceived")]
  public static extern void IMessageReceivedListenerProxy_onMessageReceived(HandleRef jarg1, byte[] jarg2, uint jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_INVALID_RADIAN_get")]
  public static extern double INVALID_RADIAN_get();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IOneByteLuminanceProxy_getLuminance")]
  public static extern byte IOneByteLuminanceProxy_getLuminance(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IOneByteLuminanceProxy_SWIGUpcast")]
  public static extern IntPtr IOneByteLuminanceProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IPowerSourceProxy_getExternalPower")]
  public static extern IntPtr IPowerSourceProxy_getExternalPower(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IPowerSourceProxy_getInternalBattery")]
  public static extern IntPtr IPowerSourceProxy_getInternalBattery(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IPowerSourceProxy_getPowerSourceType")]
  public static extern int IPowerSourceProxy_getPowerSourceType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IPowerSourceProxy_getRadioBattery")]
  public static extern IntPtr IPowerSourceProxy_getRadioBattery(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IPowerSourceVector_getitem")]
  public static extern IntPtr IPowerSourceVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IPowerSourceVector_size")]
  public static extern uint IPowerSourceVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IRadioBatteryProxy_SWIGUpcast")]
  public static extern IntPtr IRadioBatteryProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IRawMessageListenerProxy_director_connect")]
  public static extern void IRawMessageListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IRawMessageListenerProxy.SwigDelegateIRawMessageListenerProxy_0 jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IRGBColorModelProxy_getBlue")]
  public static extern byte IRGBColorModelProxy_getBlue(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IRGBColorModelProxy_getGreen")]
  public static extern byte IRGBColorModelProxy_getGreen(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IRGBColorModelProxy_getRed")]
  public static extern byte IRGBColorModelProxy_getRed(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IRGBColorModelProxy_setBlue")]
  public static extern void IRGBColorModelProxy_setBlue(HandleRef jarg1, byte jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IRGBColorModelProxy_setGreen")]
  public static extern void IRGBColorModelProxy_setGreen(HandleRef jarg1, byte jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IRGBColorModelProxy_setRed")]
  public static extern void IRGBColorModelProxy_setRed(HandleRef jarg1, byte jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorFirmwarePropertyProxy_SWIGUpcast")]
  public static extern IntPtr ISensorFirmwarePropertyProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorFirmwareWarrantyDatePropertyProxy_SWIGUpcast")]
  public static extern IntPtr ISensorFirmwareWarrantyDatePropertyProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorModelPropertyProxy_SWIGUpcast")]
  public static extern IntPtr ISensorModelPropertyProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorNamePropertyProxy_SWIGUpcast")]
  public static extern IntPtr ISensorNamePropertyProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorPropertyProxy_getFirmwareUpdateRecommendedProperty")]
  public static extern IntPtr ISensorPropertyProxy_getFirmwareUpdateRecommendedProperty(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorPropertyProxy_getInstalledMemoryProperty")]
  public static extern IntPtr ISensorPropertyProxy_getInstalledMemoryProperty(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorPropertyProxy_getSensorFirmwareProperty")]
  public static extern IntPtr ISensorPropertyProxy_getSensorFirmwareProperty(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorPropertyProxy_getSensorFirmwareWarrantyDateProperty")]
  public static extern IntPtr ISensorPropertyProxy_getSensorFirmwareWarrantyDateProperty(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorPropertyProxy_getSensorModelProperty")]
  public static extern IntPtr ISensorPropertyProxy_getSensorModelProperty(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorPropertyProxy_getSensorNameProperty")]
  public static extern IntPtr ISensorPropertyProxy_getSensorNameProperty(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorPropertyProxy_getSensorSerialNumberProperty")]
  public static extern IntPtr ISensorPropertyProxy_getSensorSerialNumberProperty(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_addConnectionStateChangedListener")]
  public static extern void ISensorProxy_addConnectionStateChangedListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_cancelConnect")]
  public static extern void ISensorProxy_cancelConnect(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_connect")]
  public static extern void ISensorProxy_connect(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_createConnectionParameter")]
  public static extern IntPtr ISensorProxy_createConnectionParameter(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_disconnect__SWIG_0")]
  public static extern void ISensorProxy_disconnect__SWIG_0(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_disconnect__SWIG_1")]
  public static extern void ISensorProxy_disconnect__SWIG_1(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_getConnectionSettings")]
  public static extern IntPtr ISensorProxy_getConnectionSettings(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_getConnectionState")]
  public static extern int ISensorProxy_getConnectionState(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_isConnectionParameterTypeSupported")]
  public static extern bool ISensorProxy_isConnectionParameterTypeSupported(HandleRef jarg1, int jarg2, int jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_isConnectionTypeSupported")]
  public static extern bool ISensorProxy_isConnectionTypeSupported(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_isSupported")]
  public static extern bool ISensorProxy_isSupported(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_listSupportedConnectionParameterTypes")]
  public static extern IntPtr ISensorProxy_listSupportedConnectionParameterTypes(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_listSupportedConnectionTypes")]
  public static extern IntPtr ISensorProxy_listSupportedConnectionTypes(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_listSupportedDisconnectModes")]
  public static extern IntPtr ISensorProxy_listSupportedDisconnectModes(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_removeConnectionStateChangedListener")]
  public static extern void ISensorProxy_removeConnectionStateChangedListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorProxy_SWIGUpcast")]
  public static extern IntPtr ISensorProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISensorSerialNumberPropertyProxy_SWIGUpcast")]
  public static extern IntPtr ISensorSerialNumberPropertyProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISerialCommunicatorProxy_director_connect")]
  public static extern void ISerialCommunicatorProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_0 jarg2, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_1 jarg3, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_2 jarg4, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_3 jarg5, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_4 jarg6, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_5 jarg7, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_6 jarg8, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_7 jarg9, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_8 jarg10, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_9 jarg11, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_10 jarg12, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_11 jarg13, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_12 jarg14, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_13 jarg15, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_14 jarg16, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISerialCommunicatorProxy.SwigDelegateISerialCommunicatorProxy_15 jarg17);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISerialCommunicatorProxy_getPort")]
  public static extern int ISerialCommunicatorProxy_getPort(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISerialCommunicatorProxy_setBreak")]
  public static extern void ISerialCommunicatorProxy_setBreak(HandleRef jarg1, bool jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISerialCommunicatorProxy_setDTR")]
  public static extern void ISerialCommunicatorProxy_setDTR(HandleRef jarg1, bool jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISerialCommunicatorProxy_setEventReceivedListener")]
  public static extern void ISerialCommunicatorProxy_setEventReceivedListener(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISerialCommunicatorProxy_setPort")]
  public static extern void ISerialCommunicatorProxy_setPort(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISerialCommunicatorProxy_setRTS")]
  public static extern void ISerialCommunicatorProxy_setRTS(HandleRef jarg1, bool jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISerialCommunicatorProxy_setSerialParameter")]
  public static extern void ISerialCommunicatorProxy_setSerialParameter(HandleRef jarg1, int jarg2, int jarg3, int jarg4, char jarg5);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISerialCommunicatorProxy_SWIGUpcast")]
  public static extern IntPtr ISerialCommunicatorProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IStreamingStateChangedListenerProxy_director_connect")]
  public static extern void IStreamingStateChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy.SwigDelegateIStreamingStateChangedListenerProxy_0 jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IStreamingStateChangedListenerProxy_streamingStateChanged")]
  public static extern void IStreamingStateChangedListenerProxy_streamingStateChanged(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IStringSensorProperty_getValue")]
  public static extern string IStringSensorProperty_getValue(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IStringSensorProperty_SWIGUpcast")]
  public static extern IntPtr IStringSensorProperty_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISubscriptionProxy_getEnd")]
  public static extern long ISubscriptionProxy_getEnd(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISubscriptionProxy_getOption")]
  public static extern string ISubscriptionProxy_getOption(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISubscriptionProxy_getStart")]
  public static extern long ISubscriptionProxy_getStart(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ISubscriptionProxy_getSubscriptionType")]
  public static extern int ISubscriptionProxy_getSubscriptionType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ITCPCommunicatorProxy_director_connect")]
  public static extern void ITCPCommunicatorProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy.SwigDelegateITCPCommunicatorProxy_0 jarg2, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy.SwigDelegateITCPCommunicatorProxy_1 jarg3, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy.SwigDelegateITCPCommunicatorProxy_2 jarg4, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy.SwigDelegateITCPCommunicatorProxy_3 jarg5, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy.SwigDelegateITCPCommunicatorProxy_4 jarg6, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy.SwigDelegateITCPCommunicatorProxy_5 jarg7, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy.SwigDelegateITCPCommunicatorProxy_6 jarg8, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy.SwigDelegateITCPCommunicatorProxy_7 jarg9, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy.SwigDelegateITCPCommunicatorProxy_8 jarg10, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy.SwigDelegateITCPCommunicatorProxy_9 jarg11);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ITCPCommunicatorProxy_setTarget")]
  public static extern bool ITCPCommunicatorProxy_setTarget(HandleRef jarg1, string jarg2, int jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ITCPCommunicatorProxy_SWIGUpcast")]
  public static extern IntPtr ITCPCommunicatorProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ITiltCalibrationProxy_getTiltCalibration")]
  public static extern IntPtr ITiltCalibrationProxy_getTiltCalibration(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_ITiltCalibrationProxy_SWIGUpcast")]
  public static extern IntPtr ITiltCalibrationProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterChannelProxy_getChannel")]
  public static extern int IWifiParameterChannelProxy_getChannel(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterChannelProxy_getParameterType")]
  public static extern int IWifiParameterChannelProxy_getParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterChannelProxy_IsSupported")]
  public static extern bool IWifiParameterChannelProxy_IsSupported(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterChannelProxy_ListSupportedChannel")]
  public static extern IntPtr IWifiParameterChannelProxy_ListSupportedChannel(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterChannelProxy_setChannel")]
  public static extern void IWifiParameterChannelProxy_setChannel(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterChannelProxy_SWIGUpcast")]
  public static extern IntPtr IWifiParameterChannelProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterEncryptionProxy_getEncryptionType")]
  public static extern int IWifiParameterEncryptionProxy_getEncryptionType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterEncryptionProxy_getIsFactoryKey")]
  public static extern bool IWifiParameterEncryptionProxy_getIsFactoryKey(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterEncryptionProxy_getKey")]
  public static extern string IWifiParameterEncryptionProxy_getKey(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterEncryptionProxy_getParameterType")]
  public static extern int IWifiParameterEncryptionProxy_getParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterEncryptionProxy_IsSupported")]
  public static extern bool IWifiParameterEncryptionProxy_IsSupported(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterEncryptionProxy_ListSupportedEncryptionType")]
  public static extern IntPtr IWifiParameterEncryptionProxy_ListSupportedEncryptionType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterEncryptionProxy_setEncryptionType")]
  public static extern void IWifiParameterEncryptionProxy_setEncryptionType(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterEncryptionProxy_setKey")]
  public static extern void IWifiParameterEncryptionProxy_setKey(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterEncryptionProxy_SWIGUpcast")]
  public static extern IntPtr IWifiParameterEncryptionProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterProxy_getParameterType")]
  public static extern int IWifiParameterProxy_getParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterProxy_getWifiParameterChannel")]
  public static extern IntPtr IWifiParameterProxy_getWifiParameterChannel(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterProxy_getWifiParameterEncryption")]
  public static extern IntPtr IWifiParameterProxy_getWifiParameterEncryption(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterProxy_getWifiParameterRestrictions")]
  public static extern IntPtr IWifiParameterProxy_getWifiParameterRestrictions(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterProxy_getWifiParameterSSID")]
  public static extern IntPtr IWifiParameterProxy_getWifiParameterSSID(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterRestrictionsProxy_getCountryCode")]
  public static extern int IWifiParameterRestrictionsProxy_getCountryCode(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterRestrictionsProxy_getIndoorOnly")]
  public static extern bool IWifiParameterRestrictionsProxy_getIndoorOnly(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterRestrictionsProxy_getParameterType")]
  public static extern int IWifiParameterRestrictionsProxy_getParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterRestrictionsProxy_getUseDFS60s")]
  public static extern bool IWifiParameterRestrictionsProxy_getUseDFS60s(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterRestrictionsProxy_IsSupported")]
  public static extern bool IWifiParameterRestrictionsProxy_IsSupported(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterRestrictionsProxy_ListSupportedCountryCode")]
  public static extern IntPtr IWifiParameterRestrictionsProxy_ListSupportedCountryCode(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterRestrictionsProxy_setCountryCode")]
  public static extern void IWifiParameterRestrictionsProxy_setCountryCode(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterRestrictionsProxy_setIndoorOnly")]
  public static extern void IWifiParameterRestrictionsProxy_setIndoorOnly(HandleRef jarg1, bool jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterRestrictionsProxy_setUseDFS60s")]
  public static extern void IWifiParameterRestrictionsProxy_setUseDFS60s(HandleRef jarg1, bool jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterRestrictionsProxy_SWIGUpcast")]
  public static extern IntPtr IWifiParameterRestrictionsProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterSSIDProxy_getParameterType")]
  public static extern int IWifiParameterSSIDProxy_getParameterType(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterSSIDProxy_getSSID")]
  public static extern string IWifiParameterSSIDProxy_getSSID(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterSSIDProxy_setSSID")]
  public static extern void IWifiParameterSSIDProxy_setSSID(HandleRef jarg1, string jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_IWifiParameterSSIDProxy_SWIGUpcast")]
  public static extern IntPtr IWifiParameterSSIDProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_BrasatecExceptionProxy__SWIG_0")]
  public static extern IntPtr new_BrasatecExceptionProxy__SWIG_0(string jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_BrasatecExceptionProxy__SWIG_1")]
  public static extern IntPtr new_BrasatecExceptionProxy__SWIG_1(string jarg1, string jarg2, int jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_BrasatecExceptionProxy__SWIG_2")]
  public static extern IntPtr new_BrasatecExceptionProxy__SWIG_2(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_BrasatecInterfaceTypeVector")]
  public static extern IntPtr new_BrasatecInterfaceTypeVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_CalibrationContainerVector")]
  public static extern IntPtr new_CalibrationContainerVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_CalibrationParameterTypeVector")]
  public static extern IntPtr new_CalibrationParameterTypeVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_CalibrationRequirementTypeVector")]
  public static extern IntPtr new_CalibrationRequirementTypeVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_CalibrationResultsEventProxy")]
  public static extern IntPtr new_CalibrationResultsEventProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_CalibrationStateChangedEventProxy")]
  public static extern IntPtr new_CalibrationStateChangedEventProxy(int jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_CalibrationStepChangedEventProxy")]
  public static extern IntPtr new_CalibrationStepChangedEventProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_CalibrationTypeEventProxy")]
  public static extern IntPtr new_CalibrationTypeEventProxy(int jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_Cartesian2DPointProxy__SWIG_0")]
  public static extern IntPtr new_Cartesian2DPointProxy__SWIG_0(double jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_Cartesian2DPointProxy__SWIG_1")]
  public static extern IntPtr new_Cartesian2DPointProxy__SWIG_1(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_Cartesian3DPointProxy__SWIG_0")]
  public static extern IntPtr new_Cartesian3DPointProxy__SWIG_0(double jarg1, double jarg2, double jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_Cartesian3DPointProxy__SWIG_1")]
  public static extern IntPtr new_Cartesian3DPointProxy__SWIG_1(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ChannelVector")]
  public static extern IntPtr new_ChannelVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ConnectionParameterTypeVector")]
  public static extern IntPtr new_ConnectionParameterTypeVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ConnectionSettingsProxy__SWIG_0")]
  public static extern IntPtr new_ConnectionSettingsProxy__SWIG_0(int jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ConnectionSettingsProxy__SWIG_1")]
  public static extern IntPtr new_ConnectionSettingsProxy__SWIG_1(int jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ConnectionTypeVector")]
  public static extern IntPtr new_ConnectionTypeVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_CorrectionValueTypeVector")]
  public static extern IntPtr new_CorrectionValueTypeVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_CountryCodeVector")]
  public static extern IntPtr new_CountryCodeVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_DisconnectModeVector")]
  public static extern IntPtr new_DisconnectModeVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_EncryptionTypeVector")]
  public static extern IntPtr new_EncryptionTypeVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_HaVaAnglesProxy__SWIG_0")]
  public static extern IntPtr new_HaVaAnglesProxy__SWIG_0();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_HaVaAnglesProxy__SWIG_1")]
  public static extern IntPtr new_HaVaAnglesProxy__SWIG_1(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_HaVaAnglesProxy__SWIG_2")]
  public static extern IntPtr new_HaVaAnglesProxy__SWIG_2(double jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_HaVaAnglesVector__SWIG_0")]
  public static extern IntPtr new_HaVaAnglesVector__SWIG_0();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_HaVaAnglesVector__SWIG_1")]
  public static extern IntPtr new_HaVaAnglesVector__SWIG_1(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_HaVaAnglesVector__SWIG_2")]
  public static extern IntPtr new_HaVaAnglesVector__SWIG_2(int jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_I2DPointProxy")]
  public static extern IntPtr new_I2DPointProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_I3DPointProxy")]
  public static extern IntPtr new_I3DPointProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IActiveCalibrationChangedListenerProxy")]
  public static extern IntPtr new_IActiveCalibrationChangedListenerProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IApplicationLicenseProxy")]
  public static extern IntPtr new_IApplicationLicenseProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IApplicationLicenseV2Proxy")]
  public static extern IntPtr new_IApplicationLicenseV2Proxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ICalibrationParameterVector")]
  public static extern IntPtr new_ICalibrationParameterVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ICalibrationProgressListenerProxy")]
  public static extern IntPtr new_ICalibrationProgressListenerProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ICalibrationResultsListenerProxy")]
  public static extern IntPtr new_ICalibrationResultsListenerProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ICalibrationResultVector")]
  public static extern IntPtr new_ICalibrationResultVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ICalibrationStateChangedListenerProxy")]
  public static extern IntPtr new_ICalibrationStateChangedListenerProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ICalibrationStepChangedListenerProxy")]
  public static extern IntPtr new_ICalibrationStepChangedListenerProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ICalibrationStepVector")]
  public static extern IntPtr new_ICalibrationStepVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IColorProxy")]
  public static extern IntPtr new_IColorProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ICommunicatorProxy")]
  public static extern IntPtr new_ICommunicatorProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IConnectionParameterVector__SWIG_0")]
  public static extern IntPtr new_IConnectionParameterVector__SWIG_0();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IConnectionParameterVector__SWIG_1")]
  public static extern IntPtr new_IConnectionParameterVector__SWIG_1(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IConnectionParameterVector__SWIG_2")]
  public static extern IntPtr new_IConnectionParameterVector__SWIG_2(int jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IConnectionStateChangedListenerProxy")]
  public static extern IntPtr new_IConnectionStateChangedListenerProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ICurrentPowerSourceChangedListenerProxy")]
  public static extern IntPtr new_ICurrentPowerSourceChangedListenerProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IFirmwareUpdateProgressListenerProxy")]
  public static extern IntPtr new_IFirmwareUpdateProgressListenerProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IInstrumentAccuracyProxy")]
  public static extern IntPtr new_IInstrumentAccuracyProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IInstrumentEdmRangeProxy")]
  public static extern IntPtr new_IInstrumentEdmRangeProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IInstrumentErrorProxy")]
  public static extern IntPtr new_IInstrumentErrorProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ILicenseChangedEventListenerProxy")]
  public static extern IntPtr new_ILicenseChangedEventListenerProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ILuminanceProxy")]
  public static extern IntPtr new_ILuminanceProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IPowerSourceVector")]
  public static extern IntPtr new_IPowerSourceVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IRawMessageListenerProxy")]
  public static extern IntPtr new_IRawMessageListenerProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ISensorPropertyProxy")]
  public static extern IntPtr new_ISensorPropertyProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ISerialCommunicatorProxy")]
  public static extern IntPtr new_ISerialCommunicatorProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_IStreamingStateChangedListenerProxy")]
  public static extern IntPtr new_IStreamingStateChangedListenerProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_ITCPCommunicatorProxy")]
  public static extern IntPtr new_ITCPCommunicatorProxy();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_OneByteLuminanceProxy")]
  public static extern IntPtr new_OneByteLuminanceProxy(byte jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_PowerSourceEventProxy")]
  public static extern IntPtr new_PowerSourceEventProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_RGBColorModelProxy")]
  public static extern IntPtr new_RGBColorModelProxy(byte jarg1, byte jarg2, byte jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_Spherical3DPointProxy")]
  public static extern IntPtr new_Spherical3DPointProxy(double jarg1, double jarg2, double jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_SphericalAnglesProxy__SWIG_0")]
  public static extern IntPtr new_SphericalAnglesProxy__SWIG_0(double jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_SphericalAnglesProxy__SWIG_1")]
  public static extern IntPtr new_SphericalAnglesProxy__SWIG_1();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_SphericalAnglesProxy__SWIG_2")]
  public static extern IntPtr new_SphericalAnglesProxy__SWIG_2(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_StartupModeVector")]
  public static extern IntPtr new_StartupModeVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_StreamingStateChangedEventProxy")]
  public static extern IntPtr new_StreamingStateChangedEventProxy(int jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_SubscriptionTypeVector")]
  public static extern IntPtr new_SubscriptionTypeVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_TimeEstimateProxy__SWIG_0")]
  public static extern IntPtr new_TimeEstimateProxy__SWIG_0();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_TimeEstimateProxy__SWIG_1")]
  public static extern IntPtr new_TimeEstimateProxy__SWIG_1(uint jarg1, uint jarg2, uint jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_TimeEstimateProxy__SWIG_2")]
  public static extern IntPtr new_TimeEstimateProxy__SWIG_2(uint jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_WifiParameterTypeVector")]
  public static extern IntPtr new_WifiParameterTypeVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_WifiParameterVector")]
  public static extern IntPtr new_WifiParameterVector();

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_new_WifiSettingsProxy")]
  public static extern IntPtr new_WifiSettingsProxy(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_OneByteLuminanceProxy_getLuminance")]
  public static extern byte OneByteLuminanceProxy_getLuminance(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_OneByteLuminanceProxy_setLuminance")]
  public static extern void OneByteLuminanceProxy_setLuminance(HandleRef jarg1, byte jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_OneByteLuminanceProxy_SWIGUpcast")]
  public static extern IntPtr OneByteLuminanceProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_PowerSourceEventProxy_getPowerSource")]
  public static extern IntPtr PowerSourceEventProxy_getPowerSource(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_RGBColorModelProxy_getBlue")]
  public static extern byte RGBColorModelProxy_getBlue(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_RGBColorModelProxy_getGreen")]
  public static extern byte RGBColorModelProxy_getGreen(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_RGBColorModelProxy_getRed")]
  public static extern byte RGBColorModelProxy_getRed(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_RGBColorModelProxy_setBlue")]
  public static extern void RGBColorModelProxy_setBlue(HandleRef jarg1, byte jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_RGBColorModelProxy_setGreen")]
  public static extern void RGBColorModelProxy_setGreen(HandleRef jarg1, byte jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_RGBColorModelProxy_setRed")]
  public static extern void RGBColorModelProxy_setRed(HandleRef jarg1, byte jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_RGBColorModelProxy_SWIGUpcast")]
  public static extern IntPtr RGBColorModelProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Spherical3DPointProxy_getHorizontalAngle")]
  public static extern double Spherical3DPointProxy_getHorizontalAngle(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Spherical3DPointProxy_getSlopeDistance")]
  public static extern double Spherical3DPointProxy_getSlopeDistance(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Spherical3DPointProxy_getVerticalAngle")]
  public static extern double Spherical3DPointProxy_getVerticalAngle(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Spherical3DPointProxy_setHorizontalAngle")]
  public static extern void Spherical3DPointProxy_setHorizontalAngle(HandleRef jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Spherical3DPointProxy_setSlopeDistance")]
  public static extern void Spherical3DPointProxy_setSlopeDistance(HandleRef jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Spherical3DPointProxy_setVerticalAngle")]
  public static extern void Spherical3DPointProxy_setVerticalAngle(HandleRef jarg1, double jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_Spherical3DPointProxy_SWIGUpcast")]
  public static extern IntPtr Spherical3DPointProxy_SWIGUpcast(IntPtr jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_SphericalAnglesProxy_add")]
  public static extern void SphericalAnglesProxy_add(HandleRef jarg1, double jarg2, double jarg3);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_SphericalAnglesProxy_getHorizontalAngle")]
  public static extern double SphericalAnglesProxy_getHorizontalAngle(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_SphericalAnglesProxy_getVerticalAngle")]
  public static extern double SphericalAnglesProxy_getVerticalAngle(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_SphericalAnglesProxy_invalidate")]
  public static extern void SphericalAnglesProxy_invalidate(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_SphericalAnglesProxy_isValid")]
  public static extern bool SphericalAnglesProxy_isValid(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_StartupModeVector_getitem")]
  public static extern int StartupModeVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_StartupModeVector_size")]
  public static extern uint StartupModeVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_StreamingStateChangedEventProxy_getStreamingState")]
  public static extern int StreamingStateChangedEventProxy_getStreamingState(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_SubscriptionTypeVector_getitem")]
  public static extern int SubscriptionTypeVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_SubscriptionTypeVector_size")]
  public static extern uint SubscriptionTypeVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_TimeEstimateProxy_getPredictedDuration")]
  public static extern uint TimeEstimateProxy_getPredictedDuration(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_TimeEstimateProxy_getTimeElapsed")]
  public static extern uint TimeEstimateProxy_getTimeElapsed(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_TimeEstimateProxy_getTimeRemaining")]
  public static extern uint TimeEstimateProxy_getTimeRemaining(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_WifiParameterTypeVector_getitem")]
  public static extern int WifiParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_WifiParameterTypeVector_size")]
  public static extern uint WifiParameterTypeVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_WifiParameterVector_Add")]
  public static extern void WifiParameterVector_Add(HandleRef jarg1, HandleRef jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_WifiParameterVector_Clear")]
  public static extern void WifiParameterVector_Clear(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_WifiParameterVector_getitem")]
  public static extern IntPtr WifiParameterVector_getitem(HandleRef jarg1, int jarg2);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_WifiParameterVector_size")]
  public static extern uint WifiParameterVector_size(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_WifiSettingsProxy_GetParameters")]
  public static extern IntPtr WifiSettingsProxy_GetParameters(HandleRef jarg1);

  [DllImport("Brimeto.Brasatec.CSWrapped.Common.dll", EntryPoint="CSharp_BrimetoBrasatecCommon_WifiSettingsProxy_HasParameter")]
  public static extern bool WifiSettingsProxy_HasParameter(HandleRef jarg1, int jarg2);

}

}
