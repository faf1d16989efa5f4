using System.Collections.Generic;

namespace Brimeto.Types
{
    /// <summary>
    /// Base Definition of types that may have relations and parent-child hierarchies.
    /// </summary>
    internal interface ICollectableBase
    {
        #region "  ---- Relations ----"
        /// <summary>
        /// A Weak reference to the Parent of this Member
        /// </summary>
        ICollectableBase Parent { get; set; }
        #endregion

        // --- Cast utility methods ---
        /// <summary>
        /// evaluates the real underlying object
        /// </summary>
        object TheObject { get; }

        // --- Common properties ---
        string PascalName { get; }

        // --- Common methods ---
        int GetNameStack(ref Stack<string> stack, ResolveOptions opts);

        /// <summary>
        /// A blocking event to notify the parent, that its child has just been
        /// modified. You should prefer over attaching events to extensively
        /// hooking up garbage producing events. The more important part of this
        /// is, that you *DONT* want to leak descriptors or have this kind of 
        /// dependencies in worker objects that wont care at all.
        /// </summary>
        void ChildModified();
    }
}
