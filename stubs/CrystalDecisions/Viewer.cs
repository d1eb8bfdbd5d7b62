// Stand-in for Crystal Reports' CrystalDecisions.Windows.Forms.CrystalReportViewer: shows the pages the report
// stand-in renders, one under the other, and prints them through the print dialog.
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;

namespace CrystalDecisions.Windows.Forms
{
    public enum ToolPanelViewType { None = 0, GroupTree = 1, ParameterPanel = 2 }

    public class CrystalReportViewer : UserControl
    {
        private object reportSource;
        private List<ReportPage> pages = new List<ReportPage>();

        public CrystalReportViewer()
        {
            AutoScroll = true;
            DoubleBuffered = true;
            BackColor = SystemColors.AppWorkspace;
        }

        public int ActiveViewIndex { get; set; }

        /// <summary>
        /// Only stored here: no group tree or parameter panel is ever shown, whereas the library
        /// viewer shows the chosen panel.
        /// </summary>
        public ToolPanelViewType ToolPanelView { get; set; }

        public object ReportSource
        {
            get => reportSource;
            set
            {
                reportSource = value;
                // Only a ReportDocument gives pages here; the library viewer also accepts a report
                // file path, which shows nothing in this stub.
                pages = (value as ReportDocument)?.Render() ?? new List<ReportPage>();
                using (var g = CreateGraphics())
                    AutoScrollMinSize = new Size(PagePixels(g).Width + 20, (PagePixels(g).Height + 10) * pages.Count + 10);
                Invalidate();
            }
        }

        public void PrintReport()
        {
            if (!(reportSource is ReportDocument report)) return;
            using (var doc = report.CreatePrintDocument())
            using (var dialog = new PrintDialog { Document = doc, AllowSomePages = true, UseEXDialog = true })
            {
                if (dialog.ShowDialog(this) == DialogResult.OK)
                    doc.Print();
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var size = PagePixels(e.Graphics);
            for (int i = 0; i < pages.Count; i++)
            {
                int x = 10 + AutoScrollPosition.X, y = 10 + i * (size.Height + 10) + AutoScrollPosition.Y;
                e.Graphics.FillRectangle(Brushes.White, x, y, size.Width, size.Height);
                GdiWriter.Draw(pages[i], e.Graphics, x * 72 / e.Graphics.DpiX, y * 72 / e.Graphics.DpiY);
            }
        }

        private static Size PagePixels(Graphics g) =>
            new Size((int)(ReportLayout.PageWidth * g.DpiX / 72), (int)(ReportLayout.PageHeight * g.DpiY / 72));
    }
}
