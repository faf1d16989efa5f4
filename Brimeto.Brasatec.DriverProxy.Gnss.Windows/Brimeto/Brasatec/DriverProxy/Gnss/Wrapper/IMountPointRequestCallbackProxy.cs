/*
 * Lets native code ask managed code to choose a mount point from a list, and lets managed code
 * call the same native callback object. The public constructor creates and owns a native object,
 * then connects one static dispatcher delegate. When a subclass overrides selectMountPointList, a
 * weak handle to the wrapper is stored in a static map keyed by the native pointer. The dispatcher
 * finds the wrapper in that map and calls its virtual method with a non-owning list wrapper.
 * Dispose deletes an owned native object and removes its map entry, and equality follows the
 * native pointer.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using System.Reflection;

using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
#pragma warning disable 1591

public class IMountPointRequestCallbackProxy : IDisposable {
  /// <summary>
  /// HandleRef keeps this wrapper reachable while a native call that receives it is running.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// Cleared before the native delete, so a second Dispose or the finalizer never deletes the same
  /// object twice.
  /// </summary>
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak, so the shared map never keeps a wrapper alive; once the wrapper is collected the
  /// dispatcher finds a null target.
  /// </summary>
  private GCHandle swigDelegatetarget;

  internal IMountPointRequestCallbackProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IMountPointRequestCallbackProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IMountPointRequestCallbackProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_IMountPointRequestCallbackProxy(swigCPtr);
        // Unregistering must come before the handle is zeroed below, because the map key is read
        // from swigCPtr.
        SwigUnregisterDelegate();
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj)
  {
    // Two wrappers over the same native object are equal, and every disposed wrapper of this type
    // compares equal to every other disposed one.
    return obj is IMountPointRequestCallbackProxy && ((IMountPointRequestCallbackProxy)obj).swigCPtr.Handle == swigCPtr.Handle;
  }
  
  public override int GetHashCode()
  {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public delegate string SwigDelegateIMountPointRequestCallbackProxy_0(IntPtr intPtr, IntPtr mountPointList);

  public virtual string selectMountPointList(MountPointListProxy mountPointList) {
    string ret = NativeBindings.IMountPointRequestCallbackProxy_selectMountPointList(swigCPtr, MountPointListProxy.GetCPtr(mountPointList));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public IMountPointRequestCallbackProxy() : this(NativeBindings.new_IMountPointRequestCallbackProxy(), true) {
    // Checked before connecting, so a failed native creation never adds a map entry.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    GCHandle gch = GCHandle.Alloc(this, GCHandleType.Weak);
    swigDelegatetarget = gch;
    // The handle is mapped only when a derived class overrides the method; without an override no
    // entry is added and a native call to the dispatcher selects no mount point.
    if (SwigDerivedClassHasMethod("selectMountPointList", swigMethodTypes0)) {
      lock (swigGCHandleMapping) {
        swigGCHandleMapping.Add(swigCPtr.Handle, swigDelegatetarget);
      }
    }
    NativeBindings.IMountPointRequestCallbackProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigUnregisterDelegate() {
    lock (swigGCHandleMapping) {
      swigGCHandleMapping.Remove(swigCPtr.Handle);
    }
  }  

  /// <summary>
  /// Searches public and non-public instance methods of the runtime type for one with this name and
  /// exactly these parameter types, taking the first match; for a subclass overriding
  /// selectMountPointList(MountPointListProxy) the match is declared in the subclass, giving true.
  /// </summary>
  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    MethodInfo methodInfo = null;
    MethodInfo[] methodInfos = this.GetType().GetMethods(BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance);
    for(int i = 0; i < methodInfos.Length; ++i) {
      if (methodInfos[i].Name.Equals(methodName)) {
        ParameterInfo[] parameters= methodInfos[i].GetParameters();
        if (parameters != null && parameters.Length == methodTypes.Length) {
          bool match = true;
          for (int j = 0; j < parameters.Length; ++j) {
            if (parameters[j].ParameterType != methodTypes[j]) {
              match = false;
              break;
            }
          }
          if (!match) {
            continue;
          }
          methodInfo = methodInfos[i];
          break;
        }
      }
    }
    // The declaring type must derive from this class, so neither this class's own method nor a
    // same-named method from an unrelated base counts.
    return (methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IMountPointRequestCallbackProxy)));
  }

  /// <summary>
  /// Held in a static field so the delegate handed to native code stays reachable while the type is
  /// loaded.
  /// </summary>
  private static SwigDelegateIMountPointRequestCallbackProxy_0 swigDelegate0 = SwigDirectorIMountPointRequestCallbackProxy_selectMountPointList;
  private static Type[] swigMethodTypes0 = new Type[] { typeof(MountPointListProxy) };
  private static Dictionary<IntPtr, GCHandle> swigGCHandleMapping = new Dictionary<IntPtr, GCHandle>();

  private static string SwigDirectorIMountPointRequestCallbackProxy_selectMountPointList(IntPtr intPtr, IntPtr mountPointList) {
    GCHandle moduleHandle;
    string reply;
    lock (swigGCHandleMapping) {
      // A native object without a registered entry, for example after disposal, or a collected
      // wrapper selects no mount point.
      if (!swigGCHandleMapping.TryGetValue(intPtr, out moduleHandle)) return string.Empty;
    }
    IMountPointRequestCallbackProxy target = (IMountPointRequestCallbackProxy)moduleHandle.Target;
    if (target == null) return string.Empty;
    // The lock is already released here, and the list wrapper does not own its native object, so
    // it never deletes it.
    reply = target.selectMountPointList(new MountPointListProxy(mountPointList, false));
    return reply;
  }
}

#pragma warning restore 1591
}
