// Stand-in for ChrisTec.WindowsMobile.TodayScreen (the Windows Mobile Today-screen plug-in library):
// the attribute that marks a UserControl as a Today-screen item and names it for the host.
using System;

namespace ChrisTec.WindowsMobile.TodayScreen
{
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false, Inherited = false)]
    public sealed class TodayScreenItemAttribute : Attribute
    {
        public TodayScreenItemAttribute(string name)
        {
            Name = name;
        }

        /// <summary>The item's name, under which the host lists it.</summary>
        public string Name { get; }
    }
}
