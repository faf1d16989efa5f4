/*
 * Holds assembly metadata strings as compile-time constants, internal to this assembly; the file
 * version and the API version hold the same value.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss
{
   static class Constants
   {
      internal const string ApiCompany = "Brimeto Inc.";
      internal const string ApiProduct = "Brimeto Precision SDK";
      internal const string ApiCopyright = "Copyright (c) 2020, Brimeto Inc.";
      internal const string ApiFileVersion = "2022.0.387.25086";
      internal const string ApiVersion = "2022.0.387.25086";
   }
}
