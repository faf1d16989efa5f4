namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Reflection;

  public partial class INmeaOutputListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool IsDerived(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(INmeaOutputListenerProxy));
    }
  }

  public partial class IRTKConnectionStatusListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IRTKConnectionStatusListenerProxy));
    }
  }

  public partial class IRTXInitializationStateListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IRTXInitializationStateListenerProxy));
    }
  }

  public partial class ISurveyStateListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool SwigIsMethodOverriden(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(ISurveyStateListenerProxy));
    }
  }

}
