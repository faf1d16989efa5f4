/*
 * Lets native code report file import progress to a managed listener by calling into a subclass
 * override of onFileImportProgressUpdate. The public constructor creates and owns a native
 * listener, then connects it: when a subclass overrides the method, a weak handle to the instance
 * is stored in a static table keyed by the native pointer, and the native side is given a static
 * callback delegate. When native code fires that callback with a pointer, the callback looks the
 * pointer up in the table and calls the override with a non-owning progress wrapper. Dispose
 * deletes an owned native object and removes its table entry.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using App.Gnss;
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public class IFileImportProgressListenerProxy : IDisposable
    {
        /// <summary>
        /// Address of the native listener; it is zeroed by Dispose, and after that each call passes
        /// a null pointer.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// True when this wrapper must delete the native object.
        /// </summary>
        protected bool swigCMemOwn;
        /// <summary>
        /// Weak handle, so the static table does not keep the listener alive.
        /// </summary>
        private GCHandle swigGCHandle;
        internal IFileImportProgressListenerProxy(IntPtr cPtr, bool cMemoryOwn)
        {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new HandleRef(this, cPtr);
        }
        /// <summary>
        /// A null wrapper maps to a zero pointer, so native calls can receive null.
        /// </summary>
        internal static HandleRef getCPtr(IFileImportProgressListenerProxy obj)
        {
            HandleRef result;
            if (obj != null)
            {
                result = obj.swigCPtr;
            }
            else
            {
                result = new HandleRef(null, IntPtr.Zero);
            }
            return result;
        }
        ~IFileImportProgressListenerProxy()
        {
            this.Dispose();
        }
        public virtual void Dispose()
        {
            lock (this)
            {
                if (this.swigCPtr.Handle != IntPtr.Zero)
                {
                    if (this.swigCMemOwn)
                    {
                        // Cleared before the delete so that a later Dispose, such as the
                        // finalizer's, skips the delete.
                        this.swigCMemOwn = false;
                        NativeBindings.delete_IFileImportProgressListenerProxy(this.swigCPtr);
                        // Must run before swigCPtr is zeroed, because the table entry is removed
                        // by the current handle value.
                        this.SwigDirectorDisconnect();
                    }
                    this.swigCPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
            }
        }
        public override bool Equals(object obj)
        {
            IFileImportProgressListenerProxy other = obj as IFileImportProgressListenerProxy;
            if (other == null)
            {
                return false;
            }
            // Equality is by native address, so two wrappers around one native object compare
            // equal.
            long otherHandle = other.swigCPtr.Handle.ToInt64();
            return otherHandle == this.swigCPtr.Handle.ToInt64();
        }
        public override int GetHashCode()
        {
            // Keeps only the low 32 bits of the address on 64-bit processes.
            return (int)this.swigCPtr.Handle.ToInt64();
        }
        /// <summary>
        /// Forwards to the native implementation; a subclass override replaces this and is reached
        /// from native code through SwigDirectorOnFileImportProgressUpdate.
        /// </summary>
        public virtual void onFileImportProgressUpdate(FileImportProgressProxy fileImportProgress)
        {
            NativeBindings.IFileImportProgressListenerProxy_onFileImportProgressUpdate(this.swigCPtr, FileImportProgressProxy.GetCPtr(fileImportProgress));
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
        }
        public IFileImportProgressListenerProxy() : this(NativeBindings.new_IFileImportProgressListenerProxy(), true)
        {
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            // Connects only after the native object exists and no native error is pending, so
            // swigCPtr is valid as a table key.
            this.SwigDirectorConnect();
        }
        private void SwigDirectorConnect()
        {
            this.swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
            // A listener without an override is not registered, so native callbacks for it find no
            // entry and do nothing.
            if (this.SwigDerivedClassHasMethod("onFileImportProgressUpdate", IFileImportProgressListenerProxy.swigMethodTypes0))
            {
                lock (IFileImportProgressListenerProxy.swigDirectorHandles)
                {
                    IFileImportProgressListenerProxy.swigDirectorHandles.Add(this.swigCPtr.Handle, this.swigGCHandle);
                }
            }
            // Gives native code the shared static delegate, which stays reachable through its
            // static field.
            NativeBindings.IFileImportProgressListenerProxy_change_ownership(this.swigCPtr, IFileImportProgressListenerProxy.swigDelegate0);
        }
        private void SwigDirectorDisconnect()
        {
            lock (IFileImportProgressListenerProxy.swigDirectorHandles)
            {
                IFileImportProgressListenerProxy.swigDirectorHandles.Remove(this.swigCPtr.Handle);
            }
        }
        /// <summary>
        /// Scans public and non-public instance methods for one with this name and the exact
        /// parameter types; true only when the match is declared below this class. For example, an
        /// override of onFileImportProgressUpdate(FileImportProgressProxy) reports its subclass as
        /// the declaring type and yields true, while a plain instance yields false.
        /// </summary>
        private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes)
        {
            Type type = this.GetType();
            System.Reflection.MethodInfo[] methods = type.GetMethods(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Public);
            System.Reflection.MethodInfo methodInfo = null;
            for (int i = 0; i < methods.Length; i++)
            {
                if (!(methods[i].Name != methodName))
                {
                    System.Reflection.ParameterInfo[] parameters = methods[i].GetParameters();
                    if (parameters != null && parameters.Length == methodTypes.Length)
                    {
                        bool flag = true;
                        for (int j = 0; j < parameters.Length; j++)
                        {
                            if (parameters[j].ParameterType != methodTypes[j])
                            {
                                flag = false;
                            }
                            if (!flag)
                            {
                                break;
                            }
                        }
                        if (flag)
                        {
                            methodInfo = methods[i];
                            break;
                        }
                    }
                }
            }
            return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IFileImportProgressListenerProxy));
        }
        private static void SwigDirectorOnFileImportProgressUpdate(IntPtr intPtr, IntPtr fileImportProgress)
        {
            GCHandle gCHandle;
            lock (IFileImportProgressListenerProxy.swigDirectorHandles)
            {
                // A pointer without an entry, i.e. the instance was disposed or never registered, is
                // skipped, as is a listener that has already been collected.
                if (!IFileImportProgressListenerProxy.swigDirectorHandles.TryGetValue(intPtr, out gCHandle))
                {
                    return;
                }
            }
            IFileImportProgressListenerProxy listener = (IFileImportProgressListenerProxy)gCHandle.Target;
            if (listener == null)
            {
                return;
            }
            // Passing false makes the wrapper non-owning, so it never deletes the native progress
            // object.
            FileImportProgressProxy fileImportProgress2 = new FileImportProgressProxy(fileImportProgress, false);
            // The call runs after the table lock is released, so a listener constructed or disposed
            // on another thread does not wait for it.
            listener.onFileImportProgressUpdate(fileImportProgress2);
        }
        private static IFileImportProgressListenerProxy.SwigDelegateIFileImportProgressListenerProxy_0 swigDelegate0 = new IFileImportProgressListenerProxy.SwigDelegateIFileImportProgressListenerProxy_0(IFileImportProgressListenerProxy.SwigDirectorOnFileImportProgressUpdate);
        /// <summary>
        /// Parameter list that an override must match for SwigDerivedClassHasMethod to detect it.
        /// </summary>
        private static Type[] swigMethodTypes0 = new Type[]
        {
            typeof(FileImportProgressProxy)
        };
        /// <summary>
        /// Shared by all instances; each access locks the dictionary itself.
        /// </summary>
        private static Dictionary<IntPtr, GCHandle> swigDirectorHandles = new Dictionary<IntPtr, GCHandle>();
        public delegate void SwigDelegateIFileImportProgressListenerProxy_0(IntPtr intPtr, IntPtr fileImportProgress);
    }
}
