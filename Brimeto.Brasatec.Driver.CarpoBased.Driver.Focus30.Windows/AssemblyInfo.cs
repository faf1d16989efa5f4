using System;
using System.Reflection;
using System.Runtime.InteropServices;
using DriverMetadata;

// General Information about an Assembly is controlled through the following
// set of attributes. Change these attribute values to modify the information
// associated with an Assembly.
[assembly: CLSCompliant(true)]
[assembly: AssemblyCopyright(ProductConstants.Copyright)]
[assembly: AssemblyDescription(ProductConstants.Product)]
[assembly: AssemblyProduct(ProductConstants.Product)]
[assembly: AssemblyCompany(ProductConstants.Company)]
[assembly: AssemblyVersion(ProductConstants.Version)]
[assembly: AssemblyFileVersion(ProductConstants.FileVersion)]

// Setting ComVisible to false makes the types in this assembly not visible
// to COM components.  If you need to access a type in this assembly from
// COM, set the ComVisible attribute to true on that type.
[assembly: ComVisible(false)]
