// Stand-in for Crystal Reports' CrystalDecisions.Shared (export options, parameter fields, request context).
namespace CrystalDecisions.Shared
{
    /// <summary>
    /// The library's enum has further formats, such as HTML; only these six exist here.
    /// </summary>
    public enum ExportFormatType { NoFormat = 0, CrystalReport = 1, RichText = 2, WordForWindows = 3, Excel = 4, PortableDocFormat = 5 }

    public enum ExportDestinationType { NoDestination = 0, DiskFile = 1 }

    public class DiskFileDestinationOptions
    {
        public string DiskFileName { get; set; }

        public object Clone() => new DiskFileDestinationOptions { DiskFileName = DiskFileName };
    }

    public class ExportOptions
    {
        public ExportFormatType ExportFormatType { get; set; }
        public ExportDestinationType ExportDestinationType { get; set; }
        public object ExportDestinationOptions { get; set; }
    }

    public interface IParameterField
    {
        string Name { get; }
    }

    public class RequestContext
    {
    }
}
