/*
 * Holds settable switches for including Mdc, Ndc, Mdlc and Ndlc data, or all properties, in log
 * output.
 */
namespace NLog
{
    internal interface IIncludeContext
    {
        bool IncludeMdc { get; set; }

        bool IncludeNdc { get; set; }

        bool IncludeAllProperties { get; set; }

        bool IncludeMdlc { get; set; }

        bool IncludeNdlc { get; set; }
    }
}
