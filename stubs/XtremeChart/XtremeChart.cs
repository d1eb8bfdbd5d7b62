// Stand-in for the Codejock Xtreme Chart ActiveX control (XtremeChartControl interop types and the
// AxXtremeChartControl.AxChartControl wrapper). Only the members the sales charts of 004 call. The control keeps the
// titles, legend and series it is given and paints them with GDI+: pie, bars (side by side or stacked), lines, areas.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace XtremeChartControl
{
    public enum ChartLegendAlignment { xtpChartLegendNearOutside, xtpChartLegendNear, xtpChartLegendCenter, xtpChartLegendFar, xtpChartLegendFarOutside }
    public enum ChartLegendDirection { xtpChartLegendTopToBottom, xtpChartLegendLeftToRight }

    public class ChartElement { }

    public class ChartSeriesPoint : ChartElement
    {
        internal object Arg; internal double Valor;
        /// <summary>
        /// Every index gives the one stored value, because a point in this stub holds a single
        /// value, while the control keeps a separate value for each index of a multi-value point.
        /// </summary>
        public double this[int index] { get { return Valor; } }
    }

    public class ChartSeriesPointCollection : IEnumerable
    {
        internal readonly List<ChartSeriesPoint> Lista = new List<ChartSeriesPoint>();
        internal Action Cambio = () => { };
        public ChartSeriesPoint Add(object arg, object value)
        {
            var p = new ChartSeriesPoint { Arg = arg, Valor = value == null || value is DBNull ? 0 : Convert.ToDouble(value) };
            Lista.Add(p); Cambio(); return p;
        }
        public int Count { get { return Lista.Count; } }
        public IEnumerator GetEnumerator() { return Lista.GetEnumerator(); }
    }

    public class ChartNumberFormat { public string Pattern { get; set; } = ""; }
    /// <summary>
    /// Drawing never reads Antialiasing, Angle, LineLength or Format.Pattern. Value labels are
    /// always printed with the fixed pattern "#,##0.##", unlike the control, which formats them by
    /// Format.Pattern and draws them at the set angle and line length.
    /// </summary>
    public class ChartPointSeriesLabel
    {
        public bool Visible { get; set; } = true;
        public bool Antialiasing { get; set; }
        public int Angle { get; set; }
        public int LineLength { get; set; }
        public ChartNumberFormat Format { get; } = new ChartNumberFormat();
    }
    /// <summary>
    /// Type is never read: visible markers are always drawn as 6-pixel circles, whereas the control
    /// draws the marker shape that Type selects.
    /// </summary>
    public class ChartMarker { public bool Visible { get; set; } = true; public int Type { get; set; } }

    public class ChartSeriesStyle
    {
        public ChartPointSeriesLabel Label { get; } = new ChartPointSeriesLabel();
        public ChartMarker Marker { get; } = new ChartMarker();
        public int Transparency { get; set; }
        /// <summary>
        /// StackHeight is never read. Stacked bars are always stacked by their summed positive
        /// values.
        /// </summary>
        public double StackHeight { get; set; }
    }
    public class ChartBarSeriesStyle : ChartSeriesStyle { }
    public class ChartStackedBarSeriesStyle : ChartBarSeriesStyle { }
    public class ChartLineSeriesStyle : ChartSeriesStyle { }
    public class ChartAreaSeriesStyle : ChartSeriesStyle { }
    public class ChartPieSeriesStyle : ChartSeriesStyle
    {
        public int Rotation { get; set; }
        public int HolePercent { get; set; }
    }

    public class ChartTitle { public string Text { get; set; } = ""; public bool Visible { get; set; } }
    public class ChartAxisLabel { public int Angle { get; set; } }
    public class ChartAxisRange { public bool SideMargins { get; set; } = true; }
    public class ChartAxis
    {
        public ChartTitle Title { get; } = new ChartTitle();
        public ChartAxisLabel Label { get; } = new ChartAxisLabel();
        public ChartAxisRange Range { get; } = new ChartAxisRange();
    }
    public class ChartDiagram { }
    public class ChartDiagram2D : ChartDiagram
    {
        /// <summary>
        /// Rotated, AxisX/AxisY Label.Angle and Range.SideMargins are never read. The argument axis
        /// always runs horizontally along the bottom and its labels are drawn unrotated, unlike the
        /// control, which swaps the axes when Rotated is set.
        /// </summary>
        public bool Rotated { get; set; }
        public ChartAxis AxisX { get; } = new ChartAxis();
        public ChartAxis AxisY { get; } = new ChartAxis();
    }

    public class ChartSeries : ChartElement
    {
        internal Action Cambio = () => { };
        private ChartSeriesStyle style = new ChartBarSeriesStyle();
        public string Name { get; set; } = "";
        public ChartSeriesPointCollection Points { get; } = new ChartSeriesPointCollection();
        public ChartSeriesStyle Style { get { return style; } set { style = value; Cambio(); } }
        // The series of one chart share one diagram (axes and titles), as the control does.
        public ChartDiagram Diagram { get; set; }
    }

    public class ChartSeriesCollection : IEnumerable
    {
        internal readonly List<ChartSeries> Lista = new List<ChartSeries>();
        internal ChartDiagram2D Diagrama = new ChartDiagram2D();
        internal Action Cambio = () => { };
        public ChartSeries Add(string name)
        {
            var s = new ChartSeries { Name = name, Diagram = Diagrama };
            s.Cambio = Cambio; s.Points.Cambio = Cambio;
            Lista.Add(s); Cambio(); return s;
        }
        public void DeleteAll() { Lista.Clear(); Diagrama = new ChartDiagram2D(); Cambio(); }
        public int Count { get { return Lista.Count; } }
        public ChartSeries this[int index] { get { return Lista[index]; } }
        public IEnumerator GetEnumerator() { return Lista.GetEnumerator(); }
    }

    public class ChartDiagramCollection
    {
        internal readonly List<ChartDiagram> Lista = new List<ChartDiagram>();
        /// <summary>
        /// Diagrams added here are only kept and never drawn. Axis titles come from the diagram
        /// that ChartSeriesCollection gives the first series.
        /// </summary>
        public void Add(ChartDiagram diagram) { Lista.Add(diagram); }
        public void DeleteAll() { Lista.Clear(); }
    }

    public class ChartTitleCollection
    {
        internal readonly List<string> Lista = new List<string>();
        internal Action Cambio = () => { };
        /// <summary>
        /// The returned title is a new object that the collection does not keep, so setting its
        /// Text or Visible afterwards changes nothing on screen, whereas the control returns the
        /// title it actually displays.
        /// </summary>
        public ChartTitle Add(string text) { Lista.Add(text); Cambio(); return new ChartTitle { Text = text, Visible = true }; }
        public void DeleteAll() { Lista.Clear(); Cambio(); }
    }

    public class ChartLegend
    {
        public bool Visible { get; set; }
        /// <summary>
        /// HorizontalAlignment, VerticalAlignment and Direction are never read. A visible legend is
        /// always drawn top to bottom at the right edge, whereas the control places and orders it
        /// by these settings.
        /// </summary>
        public ChartLegendAlignment HorizontalAlignment { get; set; } = ChartLegendAlignment.xtpChartLegendFar;
        public ChartLegendAlignment VerticalAlignment { get; set; }
        public ChartLegendDirection Direction { get; set; }
    }

    public class ChartAppearance
    {
        internal static readonly Dictionary<string, Color[]> Paletas = new Dictionary<string, Color[]>(StringComparer.OrdinalIgnoreCase);
        internal Color[] Paleta = { Color.SteelBlue, Color.DarkOrange, Color.SeaGreen, Color.Firebrick, Color.MediumPurple, Color.Goldenrod, Color.Teal, Color.SlateGray };
        internal Color Fondo = Color.White, Texto = Color.Black;
        internal Action Cambio = () => { };
        public void SetAppearance(string name)
        {
            switch ((name ?? "").ToLowerInvariant())
            {
                case "black": Fondo = Color.FromArgb(32, 32, 32); Texto = Color.White; break;
                case "gray": Fondo = Color.Gainsboro; Texto = Color.Black; break;
                default: Fondo = Color.White; Texto = Color.Black; break;
            }
            Cambio();
        }
        // A palette name picks a rotation of the base colours, so each name gives its own order.
        public void SetPalette(string name)
        {
            int giro = Math.Abs((name ?? "").Sum(c => (int)c)) % Paleta.Length;
            Paleta = Paleta.Skip(giro).Concat(Paleta.Take(giro)).ToArray();
            Cambio();
        }
    }

    public class ChartContent
    {
        public ChartContent()
        {
            Action cambio = () => Cambio();
            Series.Cambio = cambio; Titles.Cambio = cambio; Appearance.Cambio = cambio;
        }
        internal Action Cambio = () => { };
        public ChartSeriesCollection Series { get; } = new ChartSeriesCollection();
        public ChartTitleCollection Titles { get; } = new ChartTitleCollection();
        public ChartDiagramCollection Diagrams { get; } = new ChartDiagramCollection();
        public ChartLegend Legend { get; } = new ChartLegend();
        public ChartAppearance Appearance { get; } = new ChartAppearance();
        /// <summary>
        /// EnableMarkup is never read, and titles, names and labels are always drawn as plain text.
        /// </summary>
        public bool EnableMarkup { get; set; }
    }
}

namespace AxXtremeChartControl
{
    using XtremeChartControl;

    public class _DChartControlEvents_MouseMoveEvent : EventArgs
    {
        public short button; public short shift; public int x; public int y;
        public _DChartControlEvents_MouseMoveEvent(short button, short shift, int x, int y) { this.button = button; this.shift = shift; this.x = x; this.y = y; }
    }
    public delegate void _DChartControlEvents_MouseMoveEventHandler(object sender, _DChartControlEvents_MouseMoveEvent e);

    public class AxChartControl : Control, System.ComponentModel.ISupportInitialize
    {
        private readonly List<Tuple<RectangleF, ChartSeriesPoint>> zonas = new List<Tuple<RectangleF, ChartSeriesPoint>>();

        public AxChartControl()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint, true);
            Content.Cambio = Invalidate;
        }

        public ChartContent Content { get; } = new ChartContent();
        // The saved ActiveX state of the designer: nothing to restore in the stand-in.
        public AxHost.State OcxState { get; set; }
        public event _DChartControlEvents_MouseMoveEventHandler MouseMoveEvent;
        public void BeginInit() { }
        public void EndInit() { }

        public ChartElement HitTest(int x, int y)
        {
            return zonas.FirstOrDefault(t => t.Item1.Contains(x, y))?.Item2;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            // Shift is always passed as 0, unlike the ActiveX event, which reports the Shift, Ctrl
            // and Alt keys held during the move.
            MouseMoveEvent?.Invoke(this, new _DChartControlEvents_MouseMoveEvent((short)e.Button, 0, e.X, e.Y));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            var ap = Content.Appearance;
            g.Clear(ap.Fondo);
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            zonas.Clear();
            using (var fuente = new Font(Font.FontFamily, 8))
            using (var titulo = new Font(Font.FontFamily, 11, FontStyle.Bold))
            using (var texto = new SolidBrush(ap.Texto))
            {
                float y0 = 4;
                foreach (var t in Content.Titles.Lista)
                {
                    var tam = g.MeasureString(t, titulo);
                    g.DrawString(t, titulo, texto, (Width - tam.Width) / 2, y0);
                    y0 += tam.Height + 2;
                }
                var series = Content.Series.Lista;
                if (series.Count == 0) return;
                bool pastel = series[0].Style is ChartPieSeriesStyle;
                // Legend entries: the points of a pie, or one per series.
                var entradas = pastel ? series[0].Points.Lista.Select(p => Convert.ToString(p.Arg)).ToList() : series.Select(s => s.Name).ToList();
                float anchoLeyenda = Content.Legend.Visible ? Math.Min(Width / 3f, entradas.Select(x => g.MeasureString(x, fuente).Width).DefaultIfEmpty(0).Max() + 24) : 0;
                var area = new RectangleF(40, y0 + 10, Math.Max(10, Width - anchoLeyenda - 60), Math.Max(10, Height - y0 - 50));
                if (Content.Legend.Visible)
                    for (int i = 0; i < entradas.Count; i++)
                    {
                        float ly = y0 + 10 + i * 16;
                        using (var b = new SolidBrush(ap.Paleta[i % ap.Paleta.Length])) g.FillRectangle(b, Width - anchoLeyenda, ly, 10, 10);
                        g.DrawString(entradas[i], fuente, texto, Width - anchoLeyenda + 14, ly - 2);
                    }
                if (pastel) Pastel(g, series[0], area, fuente, texto, ap.Paleta);
                else Ejes(g, series, area, fuente, texto, ap.Paleta);
            }
        }

        private void Pastel(Graphics g, ChartSeries s, RectangleF area, Font fuente, Brush texto, Color[] paleta)
        {
            var puntos = s.Points.Lista;
            double total = puntos.Sum(p => Math.Max(0, p.Valor));
            float lado = Math.Min(area.Width, area.Height) - 20;
            var circulo = new RectangleF(area.X + (area.Width - lado) / 2, area.Y + 10, Math.Max(10, lado), Math.Max(10, lado));
            var estilo = s.Style as ChartPieSeriesStyle;
            float inicio = -90 + estilo.Rotation;
            for (int i = 0; i < puntos.Count; i++)
            {
                float barrido = total > 0 ? (float)(Math.Max(0, puntos[i].Valor) / total * 360) : 0;
                using (var b = new SolidBrush(paleta[i % paleta.Length])) g.FillPie(b, circulo.X, circulo.Y, circulo.Width, circulo.Height, inicio, barrido);
                if (s.Style.Label.Visible && barrido > 0)
                {
                    double med = (inicio + barrido / 2) * Math.PI / 180;
                    float r = lado / 2 + 8;
                    g.DrawString(puntos[i].Valor.ToString("#,##0.##"), fuente, texto, (float)(circulo.X + lado / 2 + r * Math.Cos(med)) - 10, (float)(circulo.Y + lado / 2 + r * Math.Sin(med)) - 6);
                }
                zonas.Add(Tuple.Create(circulo, puntos[i]));
                inicio += barrido;
            }
            float hueco = lado * estilo.HolePercent / 100f;
            if (hueco > 0) using (var b = new SolidBrush(Content.Appearance.Fondo)) g.FillEllipse(b, circulo.X + (lado - hueco) / 2, circulo.Y + (lado - hueco) / 2, hueco, hueco);
        }

        private void Ejes(Graphics g, List<ChartSeries> series, RectangleF area, Font fuente, Brush texto, Color[] paleta)
        {
            var diag = series[0].Diagram as ChartDiagram2D;
            if (diag != null && diag.AxisY.Title.Visible) g.DrawString(diag.AxisY.Title.Text, fuente, texto, 2, area.Top - 12);
            if (diag != null && diag.AxisX.Title.Visible) g.DrawString(diag.AxisX.Title.Text, fuente, texto, area.Right - g.MeasureString(diag.AxisX.Title.Text, fuente).Width, area.Bottom + 18);
            // The argument axis: every argument once, in the order the series give them.
            var args = series.SelectMany(s => s.Points.Lista.Select(p => Convert.ToString(p.Arg))).Distinct().ToList();
            if (args.Count == 0) return;
            var barras = series.Where(s => s.Style is ChartBarSeriesStyle && !(s.Style is ChartStackedBarSeriesStyle)).ToList();
            var apiladas = series.Where(s => s.Style is ChartStackedBarSeriesStyle).ToList();
            Func<string, double> pila = a => apiladas.Sum(s => s.Points.Lista.Where(p => Convert.ToString(p.Arg) == a).Sum(p => Math.Max(0, p.Valor)));
            double max = series.SelectMany(s => s.Points.Lista).Select(p => p.Valor).DefaultIfEmpty(0).Max();
            max = Math.Max(max, args.Select(pila).DefaultIfEmpty(0).Max());
            if (max <= 0) max = 1;
            double min = Math.Min(0, series.SelectMany(s => s.Points.Lista).Select(p => p.Valor).DefaultIfEmpty(0).Min());
            Func<double, float> Y = v => (float)(area.Bottom - (v - min) / (max - min) * area.Height);
            g.DrawLine(Pens.Gray, area.Left, area.Top, area.Left, area.Bottom);
            g.DrawLine(Pens.Gray, area.Left, Y(0), area.Right, Y(0));
            g.DrawString(max.ToString("#,##0.##"), fuente, texto, 2, area.Top);
            float paso = area.Width / args.Count;
            int cada = Math.Max(1, (int)(args.Count * 60 / Math.Max(1f, area.Width)));
            for (int i = 0; i < args.Count; i += cada) g.DrawString(args[i], fuente, texto, area.Left + i * paso, area.Bottom + 2);
            for (int k = 0; k < series.Count; k++)
            {
                var s = series[k];
                var color = Color.FromArgb(255 - Math.Min(255, Math.Max(0, s.Style.Transparency)), paleta[k % paleta.Length]);
                var pts = s.Points.Lista.Select(p => new { p, i = args.IndexOf(Convert.ToString(p.Arg)) }).ToList();
                if (s.Style is ChartStackedBarSeriesStyle)
                {
                    int pos = apiladas.IndexOf(s);
                    foreach (var q in pts)
                    {
                        string a = args[q.i];
                        double debajo = apiladas.Take(pos).Sum(o => o.Points.Lista.Where(p => Convert.ToString(p.Arg) == a).Sum(p => Math.Max(0, p.Valor)));
                        var r = RectangleF.FromLTRB(area.Left + q.i * paso + paso * 0.15f, Y(debajo + Math.Max(0, q.p.Valor)), area.Left + (q.i + 1) * paso - paso * 0.15f, Y(debajo));
                        using (var b = new SolidBrush(color)) g.FillRectangle(b, r);
                        zonas.Add(Tuple.Create(r, q.p));
                    }
                }
                else if (s.Style is ChartBarSeriesStyle)
                {
                    int pos = barras.IndexOf(s);
                    float ancho = paso * 0.7f / barras.Count;
                    foreach (var q in pts)
                    {
                        float x = area.Left + q.i * paso + paso * 0.15f + pos * ancho;
                        var r = RectangleF.FromLTRB(x, Math.Min(Y(q.p.Valor), Y(0)), x + ancho, Math.Max(Y(q.p.Valor), Y(0)));
                        using (var b = new SolidBrush(color)) g.FillRectangle(b, r);
                        zonas.Add(Tuple.Create(r, q.p));
                    }
                }
                else if (pts.Count > 0)
                {
                    var linea = pts.Select(q => new PointF(area.Left + q.i * paso + paso / 2, Y(q.p.Valor))).ToArray();
                    if (s.Style is ChartAreaSeriesStyle && linea.Length > 1)
                        using (var b = new SolidBrush(Color.FromArgb(Math.Min((int)color.A, 160), color)))
                            g.FillPolygon(b, linea.Concat(new[] { new PointF(linea.Last().X, Y(0)), new PointF(linea[0].X, Y(0)) }).ToArray());
                    using (var pen = new Pen(color, 2)) if (linea.Length > 1) g.DrawLines(pen, linea);
                    foreach (var pt in linea)
                        if (s.Style.Marker.Visible) using (var b = new SolidBrush(color)) g.FillEllipse(b, pt.X - 3, pt.Y - 3, 6, 6);
                    for (int i = 0; i < pts.Count; i++) zonas.Add(Tuple.Create(new RectangleF(linea[i].X - 4, linea[i].Y - 4, 8, 8), pts[i].p));
                }
            }
        }
    }
}
