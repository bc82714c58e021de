// Stands in for CrystalDecisions.Shared (Crystal Reports for .NET): export and print settings shared by the engine and the viewer.
namespace CrystalDecisions.Shared
{
    public enum OpenReportMethod
    {
        OpenReportByDefault = 0
    }

    public enum ExportDestinationType
    {
        DiskFile = 1
    }

    public enum ExportFormatType
    {
        CrystalReport = 1,
        RichText = 2,
        Excel = 4,
        PortableDocFormat = 5,
        HTML32 = 6,
        HTML40 = 7,
        ExcelRecord = 8,
        Text = 9
    }

    public enum PaperOrientation
    {
        DefaultPaperOrientation = 0,
        Portrait = 1,
        Landscape = 2
    }

    /// <summary>Paper sizes by their Windows numbers; the stand-in keeps the number it is given.</summary>
    public enum PaperSize
    {
    }

    /// <summary>Paper trays by their Windows numbers; the stand-in keeps the number it is given.</summary>
    public enum PaperSource
    {
    }

    public class ExportOptions
    {
        public ExportDestinationType ExportDestinationType { get; set; }
        public object ExportDestinationOptions { get; set; }
        public ExportFormatType ExportFormatType { get; set; }
        public object FormatOptions { get; set; }
    }

    public class DiskFileDestinationOptions
    {
        public string DiskFileName { get; set; }
    }

    public class HTMLFormatOptions
    {
        public bool HTMLEnableSeparatedPages { get; set; }
        public string HTMLFileName { get; set; }
        public bool HTMLHasPageNavigator { get; set; }
    }

    public class ExcelFormatOptions
    {
        public bool ShowGridLines { get; set; }
    }
}
