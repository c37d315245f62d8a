// Stand-in for ChartFX.WinForms and ChartFX.WinForms.Adornments (a commercial chart renderer, not
// served by any registry here). Only the members 014 DalviVan calls. It keeps the settings it is
// given, and Export/Paint draw the data it holds with System.Drawing: title, legend, value axis
// with labels and grid, x labels, one bar group or line per series (Lines, Curve, Step, Scatter,
// Area are drawn as lines, every other gallery as bars). Export(Metafile) writes a PNG image:
// libgdiplus under Mono makes no metafiles, and the readers load the stream as a Bitmap.
// The toolbar shows the commands put on it as buttons that raise UserCommand; the built-in
// ChartFX toolbar and menu items are not there, so removing an absent item does nothing and
// inserting past the end appends.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;
using ChartFX.WinForms.Adornments;

namespace ChartFX.WinForms
{
    public enum FileFormat { Metafile }
    public enum PaintStyles { }
    public enum FillMode { }
    public enum BorderEffect { }
    public enum BarShape { Cuboids = 1 }
    public enum MarkerShape { }
    public enum AxesStyle { }
    public enum TickMark { }
    public enum AxisFormat { }
    public enum Stacked { }
    public enum ContentLayout { Staggered = 1 }
    public enum DockBorder { None }
    public enum DockArea { Top = 1, Right = 4 }
    public enum Gallery
    {
        Lines = 1, Bar, Area, Bubble, Financial, Contour, Cube, Curve, CurveArea, Doughnut,
        Gantt, HiLow, HiLowOpenClose, Pareto, Pie, Pyramid, Radar, Scatter, Step, Surface
    }

    public class LineAttributes
    {
        public Color Color = Color.Gray;
        public DashStyle Style;
        public int Width = 1;
    }

    public class BorderAttributes
    {
        public bool Visible = true;
        public BorderEffect Effect;
        public Color Color = Color.Black;
    }

    public class PointLabelAttributes { public bool Visible; }

    public class PointAttributes
    {
        public Color Color = Color.Empty;
        public BorderAttributes Border = new BorderAttributes();
    }

    // What AllSeries and each series have in common.
    public class SeriesAttributesBase
    {
        public Gallery Gallery;
        public PointLabelAttributes PointLabels = new PointLabelAttributes();
        public FillMode FillMode;
        public BorderAttributes Border = new BorderAttributes();
        public LineAttributes Line = new LineAttributes();
        public int Volume = 80;
        public BarShape BarShape;
        public MarkerShape MarkerShape;
        public int MarkerSize = 4;
    }

    public class AllSeriesAttributes : SeriesAttributesBase
    {
        /// <summary>
        /// Neither this Stacked nor the one on each series is read by Draw, so bar series always
        /// stand side by side, while ChartFX stacks them when Stacked is set.
        /// </summary>
        public Stacked Stacked;
    }

    public class SeriesAttributes : SeriesAttributesBase
    {
        public Color Color = Color.Empty;
        public string Text = "";
        public bool Stacked;
    }

    public class SeriesAttributesCollection
    {
        readonly List<SeriesAttributes> items = new List<SeriesAttributes>();
        public int Count { get { return items.Count; } }
        public void Clear() { items.Clear(); }
        public void Add(SeriesAttributes s) { items.Add(s); }
        // A series that does not exist yet is made on first use.
        public SeriesAttributes this[int i]
        {
            get { while (items.Count <= i) items.Add(new SeriesAttributes()); return items[i]; }
        }
        internal void Resize(int n)
        {
            if (items.Count > n) items.RemoveRange(n, items.Count - n);
            while (items.Count < n) items.Add(new SeriesAttributes());
        }
    }

    public class DataValues
    {
        double[,] y = new double[0, 0];
        public double this[int s, int p] { get { return y[s, p]; } set { y[s, p] = value; } }
        internal void Resize(int series, int points)
        {
            double[,] n = new double[series, points];
            for (int s = 0; s < Math.Min(series, y.GetLength(0)); s++)
                for (int p = 0; p < Math.Min(points, y.GetLength(1)); p++) n[s, p] = y[s, p];
            y = n;
        }
    }

    public class ChartData
    {
        readonly Chart chart;
        int series, points;
        public readonly DataValues Y = new DataValues();
        internal ChartData(Chart c) { chart = c; }
        public int Series
        {
            get { return series; }
            set { series = value; Y.Resize(series, points); chart.Series.Resize(value); }
        }
        public int Points { get { return points; } set { points = value; Y.Resize(series, points); } }
        public void Clear() { Points = 0; Series = 0; }
    }

    // Fills the chart with random values, as the designer preview does.
    public class RandomDataSettings
    {
        readonly Chart chart;
        int series;
        internal RandomDataSettings(Chart c) { chart = c; }
        public int Series
        {
            get { return series; }
            set
            {
                series = value;
                Random r = new Random();
                chart.Data.Series = value;
                chart.Data.Points = 8;
                for (int s = 0; s < value; s++)
                    for (int p = 0; p < 8; p++) chart.Data.Y[s, p] = r.Next(10, 100);
            }
        }
    }

    public class PointAttributesCollection
    {
        readonly Dictionary<long, PointAttributes> items = new Dictionary<long, PointAttributes>();
        public PointAttributes this[int s, int p]
        {
            get
            {
                long k = ((long)s << 32) | (uint)p;
                if (!items.ContainsKey(k)) items[k] = new PointAttributes();
                return items[k];
            }
        }
        internal Color ColorOf(int s, int p)
        {
            PointAttributes a;
            return items.TryGetValue(((long)s << 32) | (uint)p, out a) ? a.Color : Color.Empty;
        }
    }

    public class ConditionalAttributes { }

    public class ConditionalAttributesCollection
    {
        readonly List<ConditionalAttributes> items = new List<ConditionalAttributes>();
        public void Add(ConditionalAttributes c) { items.Add(c); }
        // The conditions carry no settings here, so there is nothing to apply.
        public void Recalculate() { }
    }

    public class View3DSettings
    {
        public bool Cluster, Enabled;
        public int AngleX, AngleY, BoxThickness;
    }

    public class TitleDockable
    {
        public string Text;
        public Font Font = Control.DefaultFont;
        public TitleDockable(string text) { Text = text; }
    }

    public class TitleCollection
    {
        readonly List<TitleDockable> items = new List<TitleDockable>();
        public void Add(TitleDockable t) { items.Add(t); }
        public void Clear() { items.Clear(); }
        public TitleDockable this[int i] { get { return items[i]; } }
        internal int Count { get { return items.Count; } }
    }

    public class LegendBoxSettings
    {
        public bool Visible = true;
        public ContentLayout ContentLayout;
        public bool PlotAreaOnly;
        public DockBorder Border;
        public DockArea Dock = DockArea.Right;
        public Font Font = Control.DefaultFont;
    }

    public class GridLine
    {
        public bool Visible = true;
        public TickMark TickMark;
        public LineAttributes Line = new LineAttributes();
    }

    public class Grids
    {
        public GridLine Major = new GridLine();
        public bool Interlaced;
    }

    public class LabelsFormatSettings
    {
        public int Decimals;
        public AxisFormat Format;
    }

    public class AxisLabels
    {
        readonly Dictionary<int, string> items = new Dictionary<int, string>();
        public string this[int i]
        {
            get { string s; return items.TryGetValue(i, out s) ? s : (i + 1).ToString(); }
            set { items[i] = value; }
        }
    }

    public class Axis
    {
        public Grids Grids = new Grids();
        public LabelsFormatSettings LabelsFormat = new LabelsFormatSettings();
        /// <summary>
        /// Draw never reads LogBase, so the value axis is always linear here, while in ChartFX a
        /// log base turns the axis logarithmic.
        /// </summary>
        public double LogBase;
        /// <summary>
        /// Draw writes every axis label horizontally and never reads LabelAngle or Staggered;
        /// ChartFX rotates the labels by LabelAngle.
        /// </summary>
        public int LabelAngle;
        public bool Staggered;
        public Font Font = Control.DefaultFont;
        public AxisLabels Labels = new AxisLabels();
    }

    public class Command
    {
        internal Action Changed;
        bool enabled = true;
        internal readonly int Id;
        public string Text = "";
        public int ImageIndex = -1;
        public readonly CommandList SubCommands = new CommandList();
        public Command(int id) { Id = id; }
        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; if (Changed != null) Changed(); }
        }
    }

    public class CommandList
    {
        readonly List<Command> items = new List<Command>();
        public void RemoveAt(int i) { if (i < items.Count) items.RemoveAt(i); }
    }

    public class CommandCollection
    {
        readonly Chart chart;
        readonly Dictionary<int, Command> items = new Dictionary<int, Command>();
        internal readonly List<Image> Images = new List<Image>();
        internal CommandCollection(Chart c) { chart = c; }
        public void Add(Command c) { c.Changed = chart.RebuildToolBars; items[c.Id] = c; chart.RebuildToolBars(); }
        public int AppendImage(Image image) { Images.Add(image); return Images.Count - 1; }
        // A command the chart does not have yet is made on first use.
        public Command this[int id]
        {
            get
            {
                if (!items.ContainsKey(id)) Add(new Command(id));
                return items[id];
            }
        }
    }

    public class ToolBarItem
    {
        internal readonly int CommandId;
        internal readonly bool Separator;
        public ToolBarItem() { Separator = true; }
        public ToolBarItem(int commandId) { CommandId = commandId; }
    }

    public class ToolBar
    {
        readonly Chart chart;
        readonly List<ToolBarItem> items = new List<ToolBarItem>();
        internal readonly ToolStrip Strip = new ToolStrip();
        internal ToolBar(Chart c)
        {
            chart = c;
            Strip.Dock = DockStyle.Top;
            Strip.Visible = false;
        }
        public bool Visible { get { return Strip.Visible; } set { Strip.Visible = value; } }
        public int Height { get { return Strip.Height; } }
        public CommandCollection Commands { get { return chart.Commands; } }
        public void RemoveAt(int i) { if (i < items.Count) { items.RemoveAt(i); Rebuild(); } }
        public void Insert(int i, ToolBarItem item) { items.Insert(Math.Min(i, items.Count), item); Rebuild(); }

        internal void Rebuild()
        {
            Strip.Items.Clear();
            foreach (ToolBarItem item in items)
            {
                if (item.Separator) { Strip.Items.Add(new ToolStripSeparator()); continue; }
                Command c = chart.Commands[item.CommandId];
                ToolStripButton b = new ToolStripButton(c.Text);
                if (c.ImageIndex >= 0 && c.ImageIndex < chart.Commands.Images.Count)
                    b.Image = chart.Commands.Images[c.ImageIndex];
                b.Enabled = c.Enabled;
                int id = c.Id;
                b.Click += delegate { chart.RaiseUserCommand(id); };
                Strip.Items.Add(b);
            }
        }
    }

    public class CommandUIEventArgs : EventArgs
    {
        public readonly int CommandId;
        internal CommandUIEventArgs(int commandId) { CommandId = commandId; }
    }

    public delegate void CommandUIEventHandler(object sender, CommandUIEventArgs e);

    public class Chart : Control, ISupportInitialize
    {
        static readonly Color[] palette = {
            Color.FromArgb(0, 102, 204), Color.FromArgb(204, 51, 0), Color.FromArgb(0, 153, 51),
            Color.FromArgb(255, 153, 0), Color.FromArgb(102, 51, 153), Color.FromArgb(0, 153, 153) };

        public readonly AllSeriesAttributes AllSeries = new AllSeriesAttributes();
        public readonly SeriesAttributesCollection Series = new SeriesAttributesCollection();
        public readonly ChartData Data;
        public readonly RandomDataSettings RandomData;
        public readonly PointAttributesCollection Points = new PointAttributesCollection();
        public readonly ConditionalAttributesCollection ConditionalAttributes = new ConditionalAttributesCollection();
        /// <summary>
        /// Draw never reads these settings, so the chart is always drawn flat, while ChartFX draws
        /// it in 3D when View3D.Enabled is set.
        /// </summary>
        public readonly View3DSettings View3D = new View3DSettings();
        public readonly TitleCollection Titles = new TitleCollection();
        public readonly LegendBoxSettings LegendBox = new LegendBoxSettings();
        public readonly Axis AxisX = new Axis(), AxisY = new Axis();
        public readonly CommandCollection Commands;
        public readonly ToolBar ToolBar, MenuBar;
        /// <summary>
        /// The palette name is only stored. A series without a color of its own takes its color
        /// from the fixed six-color table above, counted by series index (series 7 gets the first
        /// color again). ChartFX instead takes those colors from the named palette.
        /// </summary>
        public string Palette = "ChartFX6.Windows";
        public Color PlotAreaColor = Color.White;
        public AxesStyle AxesStyle;
        public bool Antialiasing = true;
        public SolidBackground Background;
        public SimpleBorder Border = new SimpleBorder(SimpleBorderType.None);
        public Size ExportImageSize;
        public event CommandUIEventHandler UserCommand;

        public Chart()
        {
            Data = new ChartData(this);
            RandomData = new RandomDataSettings(this);
            Commands = new CommandCollection(this);
            ToolBar = new ToolBar(this);
            MenuBar = new ToolBar(this);
            Controls.Add(ToolBar.Strip);
            Controls.Add(MenuBar.Strip);
            AllSeries.Gallery = Gallery.Bar;
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        public Gallery Gallery { get { return AllSeries.Gallery; } set { AllSeries.Gallery = value; } }

        public void BeginInit() { }
        public void EndInit() { }
        public bool ShouldSerializeSeries() { return Series.Count > 0; }

        internal void RaiseUserCommand(int id)
        {
            if (UserCommand != null) UserCommand(this, new CommandUIEventArgs(id));
        }

        internal void RebuildToolBars()
        {
            ToolBar.Rebuild();
            MenuBar.Rebuild();
        }

        // Writes the chart as an image into the stream (PNG; see the top of this file).
        public void Export(FileFormat format, Stream stream)
        {
            Size s = ExportImageSize.IsEmpty ? Size : ExportImageSize;
            using (Bitmap bmp = new Bitmap(Math.Max(s.Width, 1), Math.Max(s.Height, 1)))
            {
                using (Graphics g = Graphics.FromImage(bmp)) Draw(g, new Rectangle(Point.Empty, bmp.Size));
                bmp.Save(stream, ImageFormat.Png);
            }
        }

        public new void Paint(Graphics g, Rectangle r, PaintStyles style) { Draw(g, r); }

        protected override void OnPaint(PaintEventArgs e)
        {
            Rectangle r = ClientRectangle;
            foreach (ToolBar t in new ToolBar[] { ToolBar, MenuBar })
                if (t.Visible) { r.Y += t.Height; r.Height -= t.Height; }
            Draw(e.Graphics, r);
        }

        static bool IsLine(Gallery g)
        {
            return g == Gallery.Lines || g == Gallery.Curve || g == Gallery.Step || g == Gallery.Scatter
                || g == Gallery.Area || g == Gallery.CurveArea;
        }

        Color SeriesColor(int s)
        {
            Color c = Series[s].Color;
            return c.IsEmpty || c.A == 0 ? palette[s % palette.Length] : c;
        }

        void Draw(Graphics g, Rectangle r)
        {
            g.SmoothingMode = Antialiasing ? SmoothingMode.AntiAlias : SmoothingMode.None;
            using (Brush b = new SolidBrush(Background != null ? Background.Color : BackColor)) g.FillRectangle(b, r);
            if (Border != null && Border.Type == SimpleBorderType.Color)
                using (Pen pen = new Pen(Border.Color)) g.DrawRectangle(pen, r.X, r.Y, r.Width - 1, r.Height - 1);
            if (r.Width < 40 || r.Height < 40) return;
            int nS = Data.Series, nP = Data.Points;
            Rectangle plot = Rectangle.FromLTRB(r.Left + 8, r.Top + 6, r.Right - 10, r.Bottom - 6);

            if (Titles.Count > 0 && !string.IsNullOrEmpty(Titles[0].Text) && Titles[0].Text.Trim().Length > 0)
            {
                SizeF ts = g.MeasureString(Titles[0].Text, Titles[0].Font);
                g.DrawString(Titles[0].Text, Titles[0].Font, Brushes.Black, r.Left + (r.Width - ts.Width) / 2, plot.Top);
                plot.Y += (int)ts.Height + 4; plot.Height -= (int)ts.Height + 4;
            }

            if (LegendBox.Visible && nS > 0)
            {
                Font f = LegendBox.Font;
                int lh = f.Height + 2, lw = 0;
                for (int s = 0; s < nS; s++) lw = Math.Max(lw, (int)g.MeasureString(Series[s].Text ?? "", f).Width + 16);
                bool top = LegendBox.Dock == DockArea.Top;
                int x = top ? plot.Left : plot.Right - lw, y = plot.Top;
                for (int s = 0; s < nS; s++)
                {
                    using (Brush b = new SolidBrush(SeriesColor(s))) g.FillRectangle(b, x, y + 2, 10, 10);
                    g.DrawString(Series[s].Text ?? "", f, Brushes.Black, x + 14, y);
                    if (top) x += lw; else y += lh;
                }
                if (top) { plot.Y += lh + 4; plot.Height -= lh + 4; }
                else plot.Width -= lw + 8;
            }

            double min = 0, max = 0;
            for (int s = 0; s < nS; s++)
                for (int p = 0; p < nP; p++) { min = Math.Min(min, Data.Y[s, p]); max = Math.Max(max, Data.Y[s, p]); }
            if (max == min) max = min + 1;
            // Round steps: 1, 2 or 5 times a power of ten, about five of them.
            double raw = (max - min) / 5, mag = Math.Pow(10, Math.Floor(Math.Log10(raw)));
            double step = raw <= mag ? mag : raw <= 2 * mag ? 2 * mag : raw <= 5 * mag ? 5 * mag : 10 * mag;
            min = Math.Floor(min / step) * step;
            max = Math.Ceiling(max / step) * step;
            int ticks = (int)Math.Round((max - min) / step);

            string fmt = "N" + Math.Max(0, AxisY.LabelsFormat.Decimals);
            int yw = 0;
            for (int k = 0; k <= ticks; k++) yw = Math.Max(yw, (int)g.MeasureString((min + step * k).ToString(fmt), AxisY.Font).Width);
            int xh = AxisX.Font.Height + 4;
            plot = Rectangle.FromLTRB(plot.Left + yw + 4, plot.Top + AxisY.Font.Height / 2, plot.Right, plot.Bottom - xh);
            if (plot.Width < 10 || plot.Height < 10) return;
            using (Brush b = new SolidBrush(PlotAreaColor)) g.FillRectangle(b, plot);

            Func<double, float> py = v => (float)(plot.Bottom - (v - min) / (max - min) * plot.Height);
            for (int k = 0; k <= ticks; k++)
            {
                double v = min + step * k;
                float y = py(v);
                if (AxisY.Grids.Major.Visible)
                    using (Pen pen = new Pen(AxisY.Grids.Major.Line.Color, Math.Max(1, AxisY.Grids.Major.Line.Width)) { DashStyle = AxisY.Grids.Major.Line.Style })
                        g.DrawLine(pen, plot.Left, y, plot.Right, y);
                string t = v.ToString(fmt);
                g.DrawString(t, AxisY.Font, Brushes.Black, plot.Left - 4 - g.MeasureString(t, AxisY.Font).Width, y - AxisY.Font.Height / 2);
            }
            g.DrawRectangle(Pens.Black, plot);
            if (nP == 0) return;

            float slot = (float)plot.Width / nP;
            int every = 1;
            while (every < nP && g.MeasureString(AxisX.Labels[nP - 1] + "  ", AxisX.Font).Width > slot * every) every++;
            for (int p = 0; p < nP; p += every)
            {
                string t = AxisX.Labels[p];
                g.DrawString(t, AxisX.Font, Brushes.Black, plot.Left + slot * (p + 0.5f) - g.MeasureString(t, AxisX.Font).Width / 2, plot.Bottom + 2);
            }

            int nBars = 0;
            for (int s = 0; s < nS; s++) if (!IsLine(GalleryOf(s))) nBars++;
            float bw = nBars == 0 ? 0 : slot * 0.8f / nBars, zero = py(0);
            for (int s = 0, bar = 0; s < nS; s++)
            {
                Color c = SeriesColor(s);
                if (IsLine(GalleryOf(s)))
                {
                    PointF[] pts = new PointF[nP];
                    for (int p = 0; p < nP; p++) pts[p] = new PointF(plot.Left + slot * (p + 0.5f), py(Data.Y[s, p]));
                    using (Pen pen = new Pen(c, Math.Max(2, Series[s].Line.Width)))
                        if (nP > 1 && GalleryOf(s) != Gallery.Scatter) g.DrawLines(pen, pts);
                        else foreach (PointF pt in pts) g.DrawEllipse(pen, pt.X - 2, pt.Y - 2, 4, 4);
                    continue;
                }
                for (int p = 0; p < nP; p++)
                {
                    Color pc = Points.ColorOf(s, p);
                    if (pc == Color.Transparent) continue;
                    float v = py(Data.Y[s, p]);
                    RectangleF rb = new RectangleF(plot.Left + slot * (p + 0.1f) + bw * bar, Math.Min(v, zero), Math.Max(bw - 1, 1), Math.Abs(zero - v));
                    using (Brush b = new SolidBrush(pc.IsEmpty ? c : pc)) g.FillRectangle(b, rb);
                }
                bar++;
            }
        }

        Gallery GalleryOf(int s) { return Series[s].Gallery != 0 ? Series[s].Gallery : AllSeries.Gallery; }
    }
}

namespace ChartFX.WinForms.Adornments
{
    public enum SimpleBorderType { None, Color }

    public class SolidBackground
    {
        public Color Color = SystemColors.Control;
        public string AssemblyName;
    }

    public class SimpleBorder
    {
        internal SimpleBorderType Type;
        internal Color Color;
        public SimpleBorder(SimpleBorderType type) { Type = type; }
        public SimpleBorder(SimpleBorderType type, Color color) { Type = type; Color = color; }
    }
}
