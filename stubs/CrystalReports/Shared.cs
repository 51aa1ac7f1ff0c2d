// Stand-in for CrystalDecisions.Shared and CrystalDecisions.ReportSource (SAP Crystal Reports for
// .NET): export options and the cached-report contract that the generated report wrappers use.
using System;
using CrystalDecisions.CrystalReports.Engine;

namespace CrystalDecisions.Shared
{
    public enum ExportFormatType { NoFormat, CrystalReport, RichText, WordForWindows, Excel, PortableDocFormat, HTML32, HTML40 }

    public enum ExportDestinationType { NoDestination, DiskFile }

    public class ExportOptions
    {
        public object DestinationOptions { get; set; }
        public ExportDestinationType ExportDestinationType { get; set; }
        public ExportFormatType ExportFormatType { get; set; }
        public object FormatOptions { get; set; }
    }

    public class DiskFileDestinationOptions
    {
        public string DiskFileName { get; set; }
    }

    public class PdfRtfWordFormatOptions
    {
        public int FirstPageNumber { get; set; }
        public int LastPageNumber { get; set; }
        public bool UsePageRange { get; set; }
    }

    public class ExcelFormatOptions
    {
    }

    public class HTMLFormatOptions
    {
    }

    public class RequestContext
    {
    }

    public class ReportPageRequestContext : RequestContext
    {
    }
}

namespace CrystalDecisions.ReportSource
{
    public interface ICachedReport
    {
        bool IsCacheable { get; set; }
        bool ShareDBLogonInfo { get; set; }
        TimeSpan CacheTimeOut { get; set; }
        ReportDocument CreateReport();
        string GetCustomizedCacheKey(CrystalDecisions.Shared.RequestContext request);
    }

    public static class CachedReportConstants
    {
        public static readonly TimeSpan DEFAULT_TIMEOUT = TimeSpan.FromHours(6);
    }
}
