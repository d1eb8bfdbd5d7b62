// Stand-in for the Shockwave Flash ActiveX control (FlashControlV71.AxShockwaveFlash) as 033 uses it: Movie names a
// chart movie (Line.swf, Doughnut2D.swf) in the Charts folder, whose Data.xml holds <chart ...><set label value/>...
// Play() reads Data.xml beside the movie and draws a line chart, or a doughnut for any other movie, with GDI+.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace FlashControlV71
{
    public class AxShockwaveFlash : Control, System.ComponentModel.ISupportInitialize
    {
        private static readonly Color[] Paleta = { Color.SteelBlue, Color.DarkOrange, Color.SeaGreen, Color.Firebrick, Color.MediumPurple, Color.Goldenrod, Color.Teal, Color.SlateGray };
        private readonly List<KeyValuePair<string, double>> puntos = new List<KeyValuePair<string, double>>();
        private string titulo = "";
        private bool linea;

        public AxShockwaveFlash()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint, true);
            BackColor = Color.White;
        }

        /// <summary>
        /// Setting Movie here only stores the path, and nothing is read or drawn until Play is
        /// called, unlike the ActiveX control, which loads the movie as soon as Movie is set.
        /// </summary>
        public string Movie { get; set; } = "";
        // The saved ActiveX state of the designer: nothing to restore in the stand-in.
        public AxHost.State OcxState { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        public void Play()
        {
            string pelicula = Movie.Replace('\\', Path.DirectorySeparatorChar);
            string datos = Path.Combine(Path.GetDirectoryName(pelicula), "Data.xml");
            string xml = File.ReadAllText(datos);
            linea = Path.GetFileNameWithoutExtension(pelicula).StartsWith("Line", StringComparison.OrdinalIgnoreCase);
            var cab = Regex.Match(xml, @"<chart\b[^>]*\bcaption='([^']*)'");
            titulo = cab.Success ? cab.Groups[1].Value : "";
            puntos.Clear();
            foreach (Match m in Regex.Matches(xml, @"<set\s+label='([^']*)'\s+value='([^']*)'\s*/>"))
            {
                double v;
                double.TryParse(m.Groups[2].Value, NumberStyles.Any, CultureInfo.CurrentCulture, out v);
                puntos.Add(new KeyValuePair<string, double>(m.Groups[1].Value, v));
            }
            Invalidate();
        }

        /// <summary>
        /// The chart is drawn from the parsed points on each paint, so a resize redraws it at the
        /// new size; nothing is animated as a Flash movie would be.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (puntos.Count == 0) return;
            var g = e.Graphics;
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            using (var fuente = new Font(Font.FontFamily, 8))
            using (var negrita = new Font(Font.FontFamily, 10, FontStyle.Bold))
            {
                g.DrawString(titulo, negrita, Brushes.Black, 6, 4);
                if (linea) Linea(g, fuente); else Dona(g, fuente);
            }
        }

        private void Linea(Graphics g, Font fuente)
        {
            var area = new RectangleF(50, 28, Math.Max(10, Width - 70), Math.Max(10, Height - 60));
            double max = Math.Max(puntos.Max(p => p.Value), 1), min = Math.Min(0, puntos.Min(p => p.Value));
            float paso = area.Width / Math.Max(1, puntos.Count - 1);
            var pts = puntos.Select((p, i) => new PointF(area.Left + i * paso, (float)(area.Bottom - (p.Value - min) / (max - min) * area.Height))).ToArray();
            g.DrawLine(Pens.Gray, area.Left, area.Top, area.Left, area.Bottom);
            g.DrawLine(Pens.Gray, area.Left, area.Bottom, area.Right, area.Bottom);
            g.DrawString(max.ToString("#,##0.##"), fuente, Brushes.Black, 2, area.Top);
            using (var pen = new Pen(Color.Orange, 2)) if (pts.Length > 1) g.DrawLines(pen, pts);
            int cada = Math.Max(1, (int)(puntos.Count * 70 / area.Width));
            for (int i = 0; i < pts.Length; i++)
            {
                g.FillEllipse(Brushes.DarkOrange, pts[i].X - 3, pts[i].Y - 3, 6, 6);
                if (i % cada == 0) g.DrawString(puntos[i].Key, fuente, Brushes.Black, pts[i].X - 10, area.Bottom + 4);
            }
        }

        private void Dona(Graphics g, Font fuente)
        {
            // A pie shows shares, so a negative value (outgoing quantities) counts by its size.
            double total = puntos.Sum(p => Math.Abs(p.Value));
            float lado = Math.Max(20, Math.Min(Width - 200, Height - 40));
            var circulo = new RectangleF(10, 28, lado, lado);
            float inicio = -90;
            for (int i = 0; i < puntos.Count; i++)
            {
                float barrido = total > 0 ? (float)(Math.Abs(puntos[i].Value) / total * 360) : 0;
                using (var b = new SolidBrush(Paleta[i % Paleta.Length])) g.FillPie(b, circulo.X, circulo.Y, lado, lado, inicio, barrido);
                inicio += barrido;
                if (28 + i * 14 < Height - 14)
                {
                    using (var b = new SolidBrush(Paleta[i % Paleta.Length])) g.FillRectangle(b, lado + 20, 30 + i * 14, 10, 10);
                    g.DrawString(puntos[i].Key + ": " + puntos[i].Value.ToString("#,##0.##"), fuente, Brushes.Black, lado + 34, 28 + i * 14);
                }
            }
            using (var b = new SolidBrush(BackColor)) g.FillEllipse(b, circulo.X + lado / 4, circulo.Y + lado / 4, lado / 2, lado / 2);
        }
    }
}
