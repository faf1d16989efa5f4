namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Reflection;

  public partial class IIdleDataChangedListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IIdleDataChangedListenerProxy));
    }
  }

  public partial class IMeasurementStateChangedListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IMeasurementStateChangedListenerProxy));
    }
  }

  public partial class ITiltChangedListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(ITiltChangedListenerProxy));
    }
  }

  public partial class ITurnToStateChangedListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(ITurnToStateChangedListenerProxy));
    }
  }

}
