using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using System.Reflection;
using TotalStationCalibration;
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
/// <summary>
/// Wraps a native listener and, when a subclass overrides servoFocusStateChanged, routes native
/// callbacks back to that override through the static method map.
/// </summary>
public class IServoFocusStateChangedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  private GCHandle gch;

  internal IServoFocusStateChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetNativeHandle(IServoFocusStateChangedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IServoFocusStateChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
  lock(this) {
    if(swigCPtr.Handle != IntPtr.Zero) {
      if (swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.CSharp_delete_IServoFocusStateChangedListenerProxy(swigCPtr);
        // Unregistering happens after the native delete, inside the ownership branch, so borrowed
        // proxies never touch the method map.
        swigDirectorDisconnect();
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    GC.SuppressFinalize(this);
  }
}
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IServoFocusStateChangedListenerProxy)
      equal = (((IServoFocusStateChangedListenerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // Truncates the 64-bit handle to 32 bits, so distinct pointers can share a hash code; equality
    // still compares the full handle.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void servoFocusStateChanged(ServoFocusStateChangedEventProxy arg0) {
    NativeBindings.CSharp_IServoFocusStateChangedListenerProxy_servoFocusStateChanged(swigCPtr, ServoFocusStateChangedEventProxy.GetHandleRef(arg0));
// Native exceptions are stored rather than thrown across the boundary and are rethrown here after
// the call returns.
if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public IServoFocusStateChangedListenerProxy() : this(NativeBindings.CSharp_new_IServoFocusStateChangedListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    swigDirectorConnect();
  }
private void swigDirectorConnect()
{
  // A weak handle keeps the method map from holding this proxy alive, so the finalizer can still
  // run and remove the entry.
  gch = GCHandle.Alloc( this, GCHandleType.Weak );
  var methods = GetType().GetMethods( BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Public );
  // Only proxies whose runtime type declares the override are registered; without an entry, a
  // callback for this pointer finds nothing to call.
  if( swigDerivedClassHasMethod( "servoFocusStateChanged", swigMethodTypes0, methods ) )
  {
    lock( swigMethodMap0 )
      swigMethodMap0.Add( this.swigCPtr.Handle, gch );
  }
  // The static delegate is passed to native code, and keeping it in a static field stops the
  // garbage collector from collecting it while native code holds it.
  NativeBindings.CSharp_IServoFocusStateChangedListenerProxy_director_connect( swigCPtr, swigDelegate0);
}

  private void swigDirectorDisconnect()
  {
    lock( swigMethodMap0 )
      swigMethodMap0.Remove( this.swigCPtr.Handle );
  }

  private bool swigDerivedClassHasMethod( string methodName, Type[] methodTypes, MethodInfo[] methods )
  {
    MethodInfo methodInfo = null;
    foreach( MethodInfo mInfo in methods )
    {
      if( mInfo.Name == methodName )
      {
        ParameterInfo[] pInfo = mInfo.GetParameters();
        if( pInfo != null && pInfo.Length == methodTypes.Length )
        {
          bool found = true;
          for( int i = 0; i < pInfo.Length; i++ )
          {
            if( pInfo[i].ParameterType != methodTypes[i] )
            {
              found = false;
              break;
            }
          }
          if( found )
          {
            methodInfo = mInfo;
            break;
          }
        }
      }
    }
    // The match must come from a subclass, so neither the base method nor a same-named method on
    // an unrelated declaring type is treated as an override.
    return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf( typeof( IServoFocusStateChangedListenerProxy ) );
  }

  public delegate void SwigDelegateIServoFocusStateChangedListenerProxy_0(IntPtr intPtr, IntPtr arg0);

  private static void swigDirectorservoFocusStateChanged(IntPtr intPtr, IntPtr arg0) {
    GCHandle gch;
    lock( swigMethodMap0 )
    {
       // Nothing to call if the pointer was never registered or was already removed by Dispose.
       if( !swigMethodMap0.TryGetValue( intPtr, out gch ) ) return;
    }
    IServoFocusStateChangedListenerProxy target = (IServoFocusStateChangedListenerProxy)gch.Target;
    if( target != null ) target.servoFocusStateChanged( new ServoFocusStateChangedEventProxy(arg0, false) );
     }

  private static SwigDelegateIServoFocusStateChangedListenerProxy_0 swigDelegate0 = new SwigDelegateIServoFocusStateChangedListenerProxy_0( swigDirectorservoFocusStateChanged );
  private static Type[] swigMethodTypes0 = new Type[]{ typeof( ServoFocusStateChangedEventProxy ) };
  // mapping of C++ director object pointers to the associated C# proxy objects
  private static Dictionary<IntPtr, GCHandle> swigMethodMap0 = new Dictionary<IntPtr, GCHandle>();

}
}
