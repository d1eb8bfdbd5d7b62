// Stand-in for System.Windows.Forms.DataVisualization.Charting (the .NET Framework chart control): a Chart with named
// chart areas, legends and series of (label, value) points, painted with GDI+ as a pie or as columns, with a legend.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;

namespace System.Windows.Forms.DataVisualization.Charting
{
    /// <summary>
    /// Only two of the library's many chart types exist here, with the library's numeric values.
    /// </summary>
    public enum SeriesChartType { Column = 10, Pie = 17 }

    public class ChartNamedElementCollection<T> : Collection<T> where T : ChartNamedElement
    {
        internal Action Changed;

        public T this[string name]
        {
            get { return this.First(e => e.Name == name); }
        }

        protected override void InsertItem(int index, T item) { base.InsertItem(index, item); Changed?.Invoke(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(); }
        protected override void ClearItems() { base.ClearItems(); Changed?.Invoke(); }
    }

    public abstract class ChartNamedElement
    {
        public string Name { get; set; } = "";
    }

    public class ChartArea : ChartNamedElement
    {
        public ChartArea3DStyle Area3DStyle { get; } = new ChartArea3DStyle();
    }

    public class ChartArea3DStyle
    {
        /// <summary>
        /// Only stored: painting is always flat, while the library draws the area in 3D when it is
        /// set.
        /// </summary>
        public bool Enable3D { get; set; }
    }

    public class Legend : ChartNamedElement
    {
    }

    public class DataPoint
    {
        public string AxisLabel { get; set; } = "";
        public double[] YValues { get; set; } = new double[1];
    }

    public class DataPointCollection : Collection<DataPoint>
    {
        internal Action Changed;

        public DataPoint AddXY(object xValue, params object[] yValue)
        {
            var p = new DataPoint { AxisLabel = Convert.ToString(xValue), YValues = yValue.Select(v => v == null || v is DBNull ? 0 : Convert.ToDouble(v)).ToArray() };
            Add(p);
            return p;
        }

        protected override void InsertItem(int index, DataPoint item) { base.InsertItem(index, item); Changed?.Invoke(); }
    }

    public class Series : ChartNamedElement
    {
        private readonly Dictionary<string, string> custom = new Dictionary<string, string>();

        public Series() { }
        public Series(string name) { Name = name; }

        public SeriesChartType ChartType { get; set; } = SeriesChartType.Column;
        public string ChartArea { get; set; } = "";
        public string Legend { get; set; } = "";
        public DataPointCollection Points { get; } = new DataPointCollection();

        // Custom attributes such as PieLabelStyle: kept; the labels are always drawn beside their slice.
        public string this[string name]
        {
            // These attributes are only stored; painting reads none of them, whereas the library
            // applies ones such as PieLabelStyle.
            get { return custom.TryGetValue(name, out var v) ? v : null; }
            set { custom[name] = value; }
        }
    }

    public class SeriesCollection : ChartNamedElementCollection<Series>
    {
        public Series Add(string name)
        {
            var s = new Series(name);
            Add(s);
            return s;
        }
    }

    public class Chart : Control, ISupportInitialize
    {
        private static readonly Color[] Paleta = { Color.SteelBlue, Color.DarkOrange, Color.SeaGreen, Color.Firebrick, Color.MediumPurple, Color.Goldenrod, Color.Teal, Color.SlateGray };

        public Chart()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint, true);
            BackColor = Color.White;
            ChartAreas.Changed = Invalidate;
            Legends.Changed = Invalidate;
            Series.Changed = () => { foreach (var s in Series) s.Points.Changed = Invalidate; Invalidate(); };
        }

        public ChartNamedElementCollection<ChartArea> ChartAreas { get; } = new ChartNamedElementCollection<ChartArea>();
        public ChartNamedElementCollection<Legend> Legends { get; } = new ChartNamedElementCollection<Legend>();
        public SeriesCollection Series { get; } = new SeriesCollection();

        public void BeginInit() { }
        public void EndInit() { Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            // Only the first series that has points is painted, over the whole control; the
            // library draws every series, each in its named chart area.
            var s = Series.FirstOrDefault(x => x.Points.Count > 0);
            if (s == null) return;
            var g = e.Graphics;
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            // A negative value counts as 0 here, while the library draws such a column below the
            // axis.
            var valores = s.Points.Select(p => Math.Max(0, p.YValues.Length > 0 ? p.YValues[0] : 0)).ToArray();
            int ancholeyenda = Legends.Count > 0 ? 160 : 0;
            var area = new Rectangle(10, 10, Math.Max(10, Width - 30 - ancholeyenda), Math.Max(10, Height - 40));
            using (var fuente = new Font(Font.FontFamily, 8))
            {
                if (s.ChartType == SeriesChartType.Pie)
                {
                    double total = valores.Sum();
                    int lado = Math.Min(area.Width, area.Height) - 40;
                    var circulo = new Rectangle(area.X + 20, area.Y + 20, Math.Max(10, lado), Math.Max(10, lado));
                    float inicio = -90;
                    for (int i = 0; i < valores.Length; i++)
                    {
                        float barrido = total > 0 ? (float)(valores[i] / total * 360) : 0;
                        using (var b = new SolidBrush(Paleta[i % Paleta.Length])) g.FillPie(b, circulo, inicio, barrido);
                        inicio += barrido;
                    }
                }
                else
                {
                    double max = valores.Length > 0 ? Math.Max(valores.Max(), 1) : 1;
                    int ancho = Math.Max(4, area.Width / Math.Max(1, valores.Length) - 10);
                    // Only this baseline is drawn, with no value axis, gridlines or tick marks.
                    g.DrawLine(Pens.Black, area.Left, area.Bottom, area.Right, area.Bottom);
                    for (int i = 0; i < valores.Length; i++)
                    {
                        int alto = (int)(valores[i] / max * (area.Height - 20));
                        var barra = new Rectangle(area.Left + 5 + i * (ancho + 10), area.Bottom - alto, ancho, alto);
                        using (var b = new SolidBrush(Paleta[i % Paleta.Length])) g.FillRectangle(b, barra);
                        g.DrawString(s.Points[i].AxisLabel, fuente, Brushes.Black, barra.Left, area.Bottom + 4);
                    }
                }
                if (ancholeyenda > 0)
                {
                    for (int i = 0; i < valores.Length; i++)
                    {
                        int y = 20 + i * 18;
                        using (var b = new SolidBrush(Paleta[i % Paleta.Length])) g.FillRectangle(b, Width - ancholeyenda, y, 12, 12);
                        g.DrawString(s.Points[i].AxisLabel + ": " + valores[i].ToString("#,##0.00"), fuente, Brushes.Black, Width - ancholeyenda + 16, y);
                    }
                }
            }
        }
    }
}
