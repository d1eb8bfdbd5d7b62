// Stand-in for Crystal Reports' CrystalDecisions.CrystalReports.Engine: ReportDocument keeps the report path, the
// DataSet and the parameters it is given, and renders them plainly (a title block with the parameters and the
// pictures, then every DataTable as a grid) to a PDF (PDFsharp) or to a printer (System.Drawing.Printing). Of the .rpt
// layout only the image files its pictures show are read (their names, e.g. the QR.jpg the CFDI forms write beside
// the program); the file need not exist.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing.Printing;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : Component
    {
        private readonly ParameterFieldDefinitions parameters = new ParameterFieldDefinitions();
        private DataSet data = new DataSet();
        private string path = "";

        public ReportDefinition ReportDefinition => new ReportDefinition(data);

        public DataDefinition DataDefinition => new DataDefinition(parameters);

        public void Load(string filename)
        {
            path = filename;
        }

        public void SetDataSource(DataSet dataSet)
        {
            data = dataSet;
        }

        public void SetParameterValue(string name, object val)
        {
            parameters.Set(name, val);
        }

        public void Export(ExportOptions options)
        {
            var disk = options.ExportDestinationOptions as DiskFileDestinationOptions;
            if (options.ExportFormatType != ExportFormatType.PortableDocFormat || disk == null)
                throw new NotSupportedException("Only PortableDocFormat to DiskFile is supported.");
            using (var stream = File.Create(disk.DiskFileName))
                PdfWriter.Write(Render(), stream);
        }

        public void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            using (var doc = CreatePrintDocument())
            {
                doc.PrinterSettings.Copies = (short)nCopies;
                doc.PrinterSettings.Collate = collated;
                if (startPageN > 0 || endPageN > 0)
                {
                    doc.PrinterSettings.PrintRange = PrintRange.SomePages;
                    doc.PrinterSettings.FromPage = startPageN;
                    doc.PrinterSettings.ToPage = endPageN;
                }
                doc.PrintController = new StandardPrintController();
                doc.Print();
            }
        }

        internal PrintDocument CreatePrintDocument()
        {
            var pages = Render();
            var doc = new PrintDocument { DocumentName = ReportName() };
            int next = 0;
            doc.BeginPrint += (s, e) =>
            {
                var ps = doc.PrinterSettings;
                next = ps.PrintRange == PrintRange.SomePages ? Math.Max(ps.FromPage - 1, 0) : 0;
            };
            doc.PrintPage += (s, e) =>
            {
                var ps = doc.PrinterSettings;
                int last = ps.PrintRange == PrintRange.SomePages && ps.ToPage > 0 ? Math.Min(ps.ToPage, pages.Count) : pages.Count;
                GdiWriter.Print(pages[next], e.Graphics);
                next++;
                e.HasMorePages = next < last;
            };
            return doc;
        }

        internal List<ReportPage> Render()
        {
            return ReportLayout.Build(ReportName(), parameters, data, Pictures());
        }

        // A picture object's graphic location is an image file named in the layout (as text or UTF-16): each one named
        // is read from that path, or by its name from beside the program or the layout, where the program writes it.
        private IEnumerable<byte[]> Pictures()
        {
            if (!File.Exists(path)) yield break;
            var layout = Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(path)).Replace("\0", "");
            var names = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            foreach (Match m in Regex.Matches(layout, @"[\w\\/:.\-]+\.(jpe?g|png|bmp|gif)\b", RegexOptions.IgnoreCase))
            {
                var name = m.Value.Replace('\\', '/');
                var file = Path.GetFileName(name);
                foreach (var candidate in new[] { name, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file), Path.Combine(Path.GetDirectoryName(Path.GetFullPath(path.Replace('\\', '/'))), file) })
                    if (File.Exists(candidate))
                    {
                        if (names.Add(Path.GetFullPath(candidate))) yield return File.ReadAllBytes(candidate);
                        break;
                    }
            }
        }

        protected virtual string ReportName()
        {
            return Path.GetFileNameWithoutExtension(path.Replace('\\', '/'));
        }
    }

    public class ReportClass : ReportDocument
    {
        public virtual string ResourceName { get; set; }
        public virtual bool NewGenerator { get; set; }
        public virtual string FullResourceName { get; set; }

        protected override string ReportName()
        {
            return Path.GetFileNameWithoutExtension(ResourceName ?? "");
        }
    }

    /// <summary>The stand-in's own layout: a header, one detail section per DataTable, a footer.</summary>
    public class ReportDefinition
    {
        internal ReportDefinition(DataSet data)
        {
            Sections = new Sections();
            Sections.Add(new Section("Encabezado"));
            foreach (DataTable t in data.Tables)
                Sections.Add(new Section(t.TableName));
            Sections.Add(new Section("Pie"));
        }

        public Sections Sections { get; }
    }

    public class Sections : List<Section>
    {
    }

    public class Section
    {
        internal Section(string name)
        {
            Name = name;
        }

        public string Name { get; }
    }

    public class DataDefinition
    {
        internal DataDefinition(ParameterFieldDefinitions parameters)
        {
            ParameterFields = parameters;
        }

        public ParameterFieldDefinitions ParameterFields { get; }
    }

    public class ParameterFieldDefinitions : List<ParameterFieldDefinition>
    {
        public ParameterFieldDefinition this[string name] => Find(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase));

        internal void Set(string name, object val)
        {
            var field = this[name];
            if (field == null)
                Add(field = new ParameterFieldDefinition(name));
            field.Value = val;
        }
    }

    public class ParameterFieldDefinition : IParameterField
    {
        internal ParameterFieldDefinition(string name)
        {
            Name = name;
        }

        public string Name { get; }

        internal object Value { get; set; }
    }
}
