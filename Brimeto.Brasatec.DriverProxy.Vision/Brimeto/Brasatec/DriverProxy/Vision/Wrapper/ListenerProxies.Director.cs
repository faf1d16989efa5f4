namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Reflection;

  public partial class IFocusChangedListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IFocusChangedListenerProxy));
    }
  }

  public partial class IFocusModeChangedListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IFocusModeChangedListenerProxy));
    }
  }

  public partial class IFocusStateChangedListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IFocusStateChangedListenerProxy));
    }
  }

  public partial class IPanoramaImageListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IPanoramaImageListenerProxy));
    }
  }

  public partial class IVideoStreamingUpdateListenerProxy {
    /// <summary>
    /// True when this instance's class overrides the named handler, so the native side calls back
    /// only into wrappers that handle the event.
    /// </summary>
    private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
      MethodInfo methodInfo = this.GetType().GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance, null, methodTypes, null);
      return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IVideoStreamingUpdateListenerProxy));
    }
  }

}
