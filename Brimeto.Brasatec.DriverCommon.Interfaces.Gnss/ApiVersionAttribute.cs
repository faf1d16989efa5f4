/*
 * Marks an assembly, at most once, with an interface version string that it exposes through a
 * read-only property.
 */
using System;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss
{
   /// <summary>
   /// Attribute which defines the interface version
   /// </summary>
   [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
   sealed class ApiVersionAttribute : Attribute
   {
      public ApiVersionAttribute(string version)
      {
         // Only null is refused, so Version is never null; an empty string still passes.
         if(version == null) throw new ArgumentNullException("version");
         Version = version;
      }

      public string Version { get; private set; }
   }
}
