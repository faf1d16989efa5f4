using System;
using System.Reflection;
using System.Runtime.InteropServices;
using BuildInfo;

//
// INFORMATION ABOUT THIS ASSEMBLY - Need more detail; visit http://www.assemblyinfo.net/
//
// You must modify these values.

// Marks the assembly as CLS-Compliant. All public types declared must be CLS-compliant.
[assembly: CLSCompliantAttribute(true)]

[assembly: AssemblyCulture("")]
[assembly: ComVisible(false)]
[assembly: Guid("f98a5ffe-20b9-4264-bde9-6ce8a13b3d1f")]

// Version.
// For most uses, set the Version attribute to the latest version and leave the others blank.
// AssemblyVersion is used by internal .Net runtime engine components to resolve assembly referneces
// AssemblyFileVersion is what's shown in Windows Explorer and some installer applications display
[assembly: AssemblyVersion("2022.0.387.25086")]
[assembly: AssemblyFileVersion("2022.0.387.25086")]
[assembly: Version("2022.0.387.25086")]

// Assembly metadata
[assembly: AssemblyTitle("Brimeto Precision SDK")]
[assembly: AssemblyCompany("Brimeto Inc.")]
[assembly: AssemblyProduct("Brimeto Precision SDK")]
[assembly: AssemblyCopyright("Copyright (c) 2020, Brimeto Inc.")]
