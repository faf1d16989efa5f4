namespace Application
{
 internal static class AssemblyInfo
 {
   internal const string CompanyAttribute = "Brimeto Inc.";
   internal const string ProductNameAttribute = "Brimeto Precision SDK";
   internal const string CopyrightAttribute = "Copyright (c) 2020, Brimeto Inc.";
   internal const string AssemblyVersionAttribute = "2022.0.387.25086";
   internal const string ProductVersionAttribute = "2022.0.387.25086";
 }
}
