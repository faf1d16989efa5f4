/*
 * Pairs driver correction data formats with proxy formats and maps the proxy's list of supported
 * formats back to driver formats.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.DriverCommon;

namespace App.Gnss
{
  internal class CorrectionFormatTable : MappingTable<CorrectionFormatTable, CorrectionDataFormat, CorrectionDataFormatProxy>
  {
    protected override void Fill()
    {
      Add((CorrectionDataFormat)1, CorrectionDataFormatProxy.CorrectionDataFormat_Binary);
      Add((CorrectionDataFormat)0, CorrectionDataFormatProxy.CorrectionDataFormat_Ascii);
    }

    /// <summary>
    /// This is a lazy iterator, so the proxy list is requested only when the result is first
    /// enumerated, and each entry is mapped back to its key as it is yielded.
    /// </summary>
    public static IEnumerable<CorrectionDataFormat> EnumerateSupportedFormats(ICorrectionDataSourceAdvancedProxy correctionDataSourceProxy)
    {
      var supFormatsProxy = correctionDataSourceProxy.listSupportedCorrectionDataFormats();

      foreach (var proxy in supFormatsProxy)
      {
        yield return Map.MapValueToKey(proxy);
      }
    }
  }
}
