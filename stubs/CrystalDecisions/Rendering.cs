// Part of the Crystal Reports stand-in: lays a report out as pages of text (points, Letter size) and writes them to
// PDF (PDFsharp) or to a System.Drawing surface (printer, viewer).
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using CrystalDecisions.CrystalReports.Engine;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace CrystalDecisions
{
    internal sealed class ReportItem
    {
        public float X, Y, Size;
        public bool Bold;
        public string Text;
        public float RuleTo; // > 0: a horizontal line from X to RuleTo at Y instead of text
        public byte[] Picture; // an image file's bytes, drawn Width x Height at X, Y instead of text
        public float Width, Height;
    }

    internal sealed class ReportPage : List<ReportItem>
    {
    }

    internal static class ReportLayout
    {
        public const float PageWidth = 612, PageHeight = 792, Margin = 36;
        private const float TextSize = 8, Line = 11;

        public static List<ReportPage> Build(string name, ParameterFieldDefinitions parameters, DataSet data, IEnumerable<byte[]> pictures)
        {
            var pages = new List<ReportPage> { new ReportPage() };
            float y = Margin;
            void Text(float x, string text, float size, bool bold) =>
                pages[pages.Count - 1].Add(new ReportItem { X = x, Y = y, Size = size, Bold = bold, Text = text });
            void NewLine(float height)
            {
                y += height;
                if (y > PageHeight - Margin - Line)
                {
                    pages.Add(new ReportPage());
                    y = Margin;
                }
            }

            var title = Convert.ToString(parameters["TITULO"]?.Value ?? name, CultureInfo.CurrentCulture);
            if (title.Length > 0)
            {
                Text(Margin, title, 12, true);
                NewLine(18);
            }
            foreach (var p in parameters)
            {
                if (ReferenceEquals(p, parameters["TITULO"])) continue;
                Text(Margin, p.Name + ": " + Format(p.Value), 9, false);
                NewLine(Line);
            }
            // the layout's pictures at their size at 96 dpi, at most 2 inches a side
            foreach (var picture in pictures)
                using (var image = Image.FromStream(new MemoryStream(picture)))
                {
                    float w = image.Width * 0.75f, h = image.Height * 0.75f, k = Math.Min(1, 144 / Math.Max(w, h));
                    NewLine(4);
                    pages[pages.Count - 1].Add(new ReportItem { X = Margin, Y = y, Picture = picture, Width = w * k, Height = h * k });
                    NewLine(h * k);
                }

            float width = PageWidth - 2 * Margin;
            foreach (DataTable table in data.Tables)
            {
                NewLine(Line);
                Text(Margin, table.TableName, 10, true);
                NewLine(14);
                // each column as wide as its widest value (at most the page); the columns that don't fit across
                // go below in further bands of the same rows, so every value prints whole
                var widths = new float[table.Columns.Count];
                for (int c = 0; c < widths.Length; c++)
                {
                    widths[c] = TextWidth(table.Columns[c].ColumnName);
                    foreach (DataRow row in table.Rows) widths[c] = Math.Max(widths[c], TextWidth(Format(row[c])));
                    widths[c] = Math.Min(widths[c] * 1.15f + 6, width); // room for the screen font, wider than the PDF one
                }
                for (int first = 0, last; first < widths.Length; first = last + 1)
                {
                    float used = widths[first];
                    for (last = first; last + 1 < widths.Length && used + widths[last + 1] <= width; ) used += widths[++last];
                    if (first > 0) NewLine(Line);
                    void Cells(Func<int, string> value, bool bold)
                    {
                        float x = Margin;
                        for (int c = first; c <= last; x += widths[c++])
                            Text(x, widths[c] < width ? value(c) : Cut(value(c), width), TextSize, bold);
                        NewLine(Line);
                    }
                    Cells(c => table.Columns[c].ColumnName, true);
                    pages[pages.Count - 1].Add(new ReportItem { X = Margin, Y = y - 1, RuleTo = Margin + used });
                    foreach (DataRow row in table.Rows) Cells(c => Format(row[c]), false);
                }
            }
            return pages;
        }

        private static readonly XGraphics Measure = PdfWriter.MeasureContext();
        private static readonly XFont MeasureFont = new XFont("Arial", TextSize, XFontStyleEx.Bold);

        private static float TextWidth(string text) => (float)Measure.MeasureString(text, MeasureFont).Width;

        private static string Format(object value) =>
            value == null || value is DBNull ? "" : Convert.ToString(value, CultureInfo.CurrentCulture);

        // only a value wider than the whole page is cut
        private static string Cut(string text, float width)
        {
            while (text.Length > 1 && TextWidth(text) > width) text = text.Substring(0, text.Length - 1);
            return text;
        }
    }

    internal static class PdfWriter
    {
        static PdfWriter()
        {
            if (GlobalFontSettings.FontResolver == null && GlobalFontSettings.FallbackFontResolver == null)
                GlobalFontSettings.FallbackFontResolver = new BundledFontResolver();
        }

        public static XGraphics MeasureContext() =>
            XGraphics.CreateMeasureContext(new XSize(ReportLayout.PageWidth, ReportLayout.PageHeight), XGraphicsUnit.Point, XPageDirection.Downwards);

        public static void Write(List<ReportPage> pages, Stream stream)
        {
            using (var doc = new PdfDocument())
            {
                foreach (var items in pages)
                {
                    var page = doc.AddPage();
                    page.Width = XUnit.FromPoint(ReportLayout.PageWidth);
                    page.Height = XUnit.FromPoint(ReportLayout.PageHeight);
                    using (var g = XGraphics.FromPdfPage(page))
                    {
                        foreach (var i in items)
                        {
                            if (i.RuleTo > 0)
                                g.DrawLine(XPens.Black, i.X, i.Y, i.RuleTo, i.Y);
                            else if (i.Picture != null)
                                using (var image = XImage.FromStream(new MemoryStream(i.Picture)))
                                    g.DrawImage(image, i.X, i.Y, i.Width, i.Height);
                            else
                                g.DrawString(i.Text, new XFont("Arial", i.Size, i.Bold ? XFontStyleEx.Bold : XFontStyleEx.Regular),
                                    XBrushes.Black, i.X, i.Y, XStringFormats.TopLeft);
                        }
                    }
                }
                doc.Save(stream);
            }
        }

        // Linux has no Windows fonts; the Segoe WP faces shipped inside PDFsharp (PdfSharp.WPFonts) are used instead.
        private sealed class BundledFontResolver : IFontResolver
        {
            public FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic) =>
                new FontResolverInfo(isBold ? "SegoeWP-Bold" : "SegoeWP");

            public byte[] GetFont(string faceName) =>
                faceName == "SegoeWP-Bold" ? PdfSharp.WPFonts.FontDataHelper.SegoeWPBold : PdfSharp.WPFonts.FontDataHelper.SegoeWP;
        }
    }

    internal static class GdiWriter
    {
        // A printed page goes as one 150 dpi image at its natural size (printer units are 1/100 inch): Mono's
        // printing surface places text in other units than lines and images.
        public static void Print(ReportPage items, Graphics g)
        {
            const int dpi = 150;
            using (var bmp = new Bitmap((int)(ReportLayout.PageWidth * dpi / 72), (int)(ReportLayout.PageHeight * dpi / 72)))
            {
                bmp.SetResolution(dpi, dpi);
                using (var page = Graphics.FromImage(bmp))
                {
                    page.Clear(Color.White);
                    Draw(items, page);
                }
                g.DrawImage(bmp, new RectangleF(0, 0, ReportLayout.PageWidth * 100 / 72, ReportLayout.PageHeight * 100 / 72));
            }
        }

        // Coordinates are points; drawn through a world transform in device pixels (screen or printer), which
        // libgdiplus honours for text as well as lines.
        public static void Draw(ReportPage items, Graphics g, float dx = 0, float dy = 0)
        {
            var state = g.Save();
            g.PageUnit = GraphicsUnit.Pixel;
            g.ScaleTransform(g.DpiX / 72, g.DpiY / 72);
            foreach (var i in items)
            {
                if (i.RuleTo > 0)
                {
                    using (var pen = new Pen(Color.Black, 0.5f))
                        g.DrawLine(pen, dx + i.X, dy + i.Y, dx + i.RuleTo, dy + i.Y);
                    continue;
                }
                if (i.Picture != null)
                {
                    using (var image = Image.FromStream(new MemoryStream(i.Picture)))
                        g.DrawImage(image, dx + i.X, dy + i.Y, i.Width, i.Height);
                    continue;
                }
                using (var font = new Font("Arial", i.Size, i.Bold ? FontStyle.Bold : FontStyle.Regular, GraphicsUnit.Pixel))
                    g.DrawString(i.Text, font, Brushes.Black, dx + i.X, dy + i.Y);
            }
            g.Restore(state);
        }
    }
}
