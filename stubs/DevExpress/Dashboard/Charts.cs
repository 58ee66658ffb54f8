// Stand-in for the chart container of DevExpress.XtraCharts, the map item storage of DevExpress.XtraMap, the range
// control view infos of DevExpress.XtraEditors, DevExpress.XtraPrinting.IPrintable and
// DevExpress.Utils.Drawing.GraphicsInfoArgs: stored settings, the ruler label layout, and a chart that draws each
// series' points as a line with markers (a renderer, so kept plain).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors;

namespace DevExpress.XtraPrinting {
	public partial interface IPrintable { }
}
namespace DevExpress.Utils.Drawing {
	public partial class GraphicsInfoArgs {
		public GraphicsInfoArgs(Graphics graphics) { Graphics = graphics; }
		public Graphics Graphics { get; }
	}
}
namespace DevExpress.XtraCharts {
	public partial class Diagram { }
	public partial class CustomDrawSeriesPointEventArgs : EventArgs {
		public CustomDrawSeriesPointEventArgs(Series series, SeriesPoint point) {
			Series = series;
			SeriesPoint = point;
			Color = series.Color;
		}
		public Series Series { get; }
		public SeriesPoint SeriesPoint { get; }
		/// <summary>The marker's colour; a handler may change it.</summary>
		public Color Color { get; set; }
	}
	public partial class SeriesPoint {
		public SeriesPoint(object argument, double value) {
			Argument = argument;
			Value = value;
		}
		public object Argument { get; }
		public double Value { get; }
	}
	public partial class Series {
		public Series(string name) { Name = name; }
		public string Name { get; }
		public Color Color { get; set; } = Color.SteelBlue;
		public List<SeriesPoint> Points { get; } = new List<SeriesPoint>();
	}
	public partial class CustomDrawAxisLabelEventArgs : EventArgs { }
	public partial class CustomDrawCrosshairEventArgs : EventArgs { }
	public partial class ChartElementVisibility {
		public DefaultBoolean Visibility { get; set; }
	}
	public partial class ChartPadding {
		public int Left { get; set; }
		public int Right { get; set; }
		public int Top { get; set; }
		public int Bottom { get; set; }
	}
	/// <summary>A chart that is drawn into a graphics rather than shown in a control.</summary>
	public partial class ChartContainer : IDisposable {
		int updateCount;
		public event EventHandler<CustomDrawSeriesPointEventArgs> CustomDrawSeriesPoint;
		public ChartElementVisibility Border { get; } = new ChartElementVisibility();
		public Diagram Diagram { get; set; }
		public ChartContainer() { Chart = new Native.Chart(this); }
		public Native.Chart Chart { get; }
		public ChartElementVisibility Legend { get { return Chart.Legend; } }
		public ArrayList Series { get; } = new ArrayList();
		public XtraPrinting.IPrintable Printable { get; set; }
		public bool IsInUpdate { get { return updateCount > 0; } }
		public void BeginUpdate() { updateCount++; }
		public void EndUpdate() { updateCount--; }
		public void Invalidate() { }
		public void Dispose() { Series.Clear(); }
		internal void OnCustomDrawSeriesPoint(CustomDrawSeriesPointEventArgs e) { CustomDrawSeriesPoint?.Invoke(this, e); }
	}
}
namespace DevExpress.XtraCharts.Native {
	public partial class Chart {
		readonly ChartContainer container;
		internal Chart(ChartContainer container) { this.container = container; }
		public ChartElementVisibility Legend { get; } = new ChartElementVisibility();
		public ChartPadding Padding { get; } = new ChartPadding();
		/// <summary>
		/// Draws the border and each series as a line through its points: points are spread evenly across the width
		/// and placed by value between the lowest and highest value of all series.
		/// </summary>
		public void DrawContent(Graphics graphics, Rectangle bounds) {
			Rectangle area = Rectangle.FromLTRB(bounds.Left + Padding.Left, bounds.Top + Padding.Top, bounds.Right - Padding.Right - 1, bounds.Bottom - Padding.Bottom - 1);
			if(container.Border.Visibility == DefaultBoolean.True)
				graphics.DrawRectangle(Pens.Gray, area);
			List<Series> series = container.Series.OfType<Series>().ToList();
			List<double> values = series.SelectMany(s => s.Points).Select(p => p.Value).ToList();
			if(values.Count == 0)
				return;
			double min = values.Min(), span = Math.Max(values.Max() - min, double.Epsilon);
			foreach(Series s in series) {
				var points = new List<PointF>();
				for(int i = 0; i < s.Points.Count; i++) {
					float x = area.Left + (s.Points.Count > 1 ? area.Width * i / (float)(s.Points.Count - 1) : area.Width / 2f);
					points.Add(new PointF(x, area.Bottom - (float)((s.Points[i].Value - min) / span * area.Height)));
				}
				if(points.Count > 1)
					using(var pen = new Pen(s.Color)) graphics.DrawLines(pen, points.ToArray());
				for(int i = 0; i < points.Count; i++) {
					var e = new CustomDrawSeriesPointEventArgs(s, s.Points[i]);
					container.OnCustomDrawSeriesPoint(e);
					using(var brush = new SolidBrush(e.Color)) graphics.FillEllipse(brush, points[i].X - 2, points[i].Y - 2, 5, 5);
				}
			}
		}
	}
}
namespace DevExpress.XtraMap {
	public partial class MapItem { }
	public partial class MapItemCollection : Collection<MapItem> {
		public int UpdateLevel { get; private set; }
		public void BeginUpdate() { UpdateLevel++; }
		public void EndUpdate() { UpdateLevel--; }
	}
	public partial class MapItemStorage {
		public MapItemCollection Items { get; } = new MapItemCollection();
	}
}
namespace DevExpress.XtraEditors {
	public partial interface IRangeControl {
		IRangeControlClient Client { get; }
	}
	/// <summary>What the range control asks its client: the ruler, values to and from 0..1, and snapping.</summary>
	public partial interface IRangeControlClient {
		bool IsValidType(Type type);
		double GetNormalizedValue(object value);
		object GetValue(double normalizedValue);
		string ValueToString(double normalizedValue);
		List<object> GetRuler(double rulerWidthInPixels);
		string RulerToString(int ruleIndex);
		void ValidateRange(NormalizedRangeInfo info);
	}
	public enum ChangedBoundType { Min, Max, Both }
	public partial class RangeControlNormalizedRange {
		public double Minimum { get; set; }
		public double Maximum { get; set; }
	}
	public partial class NormalizedRangeInfo {
		public NormalizedRangeInfo(RangeControlNormalizedRange range, ChangedBoundType changedBound) {
			Range = range;
			ChangedBound = changedBound;
		}
		public RangeControlNormalizedRange Range { get; }
		public ChangedBoundType ChangedBound { get; }
	}
}
namespace DevExpress.XtraEditors.ViewInfo {
	public abstract partial class RangeContolViewInfoBase {
		protected RangeContolViewInfoBase(IRangeControl rangeControl) { RangeControl = rangeControl; }
		public IRangeControl RangeControl { get; }
		public Rectangle Bounds { get; set; }
		public UserLookAndFeel LookAndFeel { get; set; } = UserLookAndFeel.Default;
		protected abstract RangeControlViewInfoCalc CreateCalculator();
		/// <summary>Each ruler label's text and place, as of the last Calc.</summary>
		public List<KeyValuePair<string, Rectangle>> RulerLabels { get; private set; }
		public void Calc(Graphics graphics) {
			RulerLabels = CreateCalculator().CalcRulerLabels(new GraphicsInfoArgs(graphics), RangeControl.Client);
		}
	}
	/// <summary>Places the ruler and its labels: normalized values 0..1 map across the client width.</summary>
	public partial class RangeControlViewInfoCalc {
		public RangeControlViewInfoCalc(Rectangle bounds, Rectangle clientRect, Orientation orientation, double visibleScaleFactor, bool isItPrinting, UserLookAndFeel lookAndFeel)
			: this(bounds, clientRect, orientation, visibleScaleFactor, isItPrinting, lookAndFeel, new AppearanceObject()) { }
		/// <summary>
		/// This stub ignores bounds, orientation, visibleScaleFactor, isItPrinting and lookAndFeel,
		/// and makes the ruler bounds equal to the client rectangle. The XtraEditors calculator
		/// lays out the ruler according to the orientation instead.
		/// </summary>
		public RangeControlViewInfoCalc(Rectangle bounds, Rectangle clientRect, Orientation orientation, double visibleScaleFactor, bool isItPrinting, UserLookAndFeel lookAndFeel, AppearanceObject appearance) {
			ClientRect = clientRect;
			RulerBounds = clientRect;
			this.appearance = appearance;
		}
		readonly AppearanceObject appearance;
		public Rectangle ClientRect { get; }
		public Rectangle RulerBounds { get; }
		public int RuleTextTopIndent { get; set; } = 2;
		public int Value2Pixel(double normalizedValue) { return ClientRect.X + (int)Math.Round(normalizedValue * ClientRect.Width); }
		public Size CalcTextSize(Graphics graphics, string text, AppearanceObject appearance) {
			return Size.Ceiling(graphics.MeasureString(text, appearance.Font ?? SystemFonts.DefaultFont));
		}
		/// <summary>Places a label at each ruler mark of the client, the mark's pixel given by its normalized value.</summary>
		public List<KeyValuePair<string, Rectangle>> CalcRulerLabels(GraphicsInfoArgs info, IRangeControlClient client) {
			List<object> ruler = client.GetRuler(RulerBounds.Width);
			var labels = new List<KeyValuePair<string, Rectangle>>();
			for(int i = 0; i < ruler.Count; i++) {
				string text = client.RulerToString(i);
				int x = Value2Pixel(client.GetNormalizedValue(ruler[i]));
				labels.Add(new KeyValuePair<string, Rectangle>(text, CalcLabelRect(info, i, text, x, appearance, client, ruler)));
			}
			return labels;
		}
		protected virtual Rectangle CalcLabelRect(GraphicsInfoArgs info, int ruleIndex, string labelText, int xCoor, AppearanceObject paintAppearance, IRangeControlClient client, List<object> ruler) {
			return new Rectangle(new Point(xCoor, RulerBounds.Y + RuleTextTopIndent), CalcTextSize(info.Graphics, labelText, paintAppearance));
		}
	}
}
