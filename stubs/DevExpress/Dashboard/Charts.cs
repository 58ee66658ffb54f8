// Stand-in for the chart container of DevExpress.XtraCharts, the map item storage of DevExpress.XtraMap, the range
// control view infos of DevExpress.XtraEditors, DevExpress.XtraPrinting.IPrintable and
// DevExpress.Utils.Drawing.GraphicsInfoArgs: stored settings and simple layout arithmetic; the chart drawing is
// not written yet.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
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
	public partial class CustomDrawSeriesPointEventArgs : EventArgs { }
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
		public Native.Chart Chart { get; } = new Native.Chart();
		public ChartElementVisibility Legend { get { return Chart.Legend; } }
		public ArrayList Series { get; } = new ArrayList();
		public XtraPrinting.IPrintable Printable { get; set; }
		public bool IsInUpdate { get { return updateCount > 0; } }
		public void BeginUpdate() { updateCount++; }
		public void EndUpdate() { updateCount--; }
		public void Invalidate() { }
		public void Dispose() { Series.Clear(); }
		protected void OnCustomDrawSeriesPoint(CustomDrawSeriesPointEventArgs e) { CustomDrawSeriesPoint?.Invoke(this, e); }
	}
}
namespace DevExpress.XtraCharts.Native {
	public partial class Chart {
		public ChartElementVisibility Legend { get; } = new ChartElementVisibility();
		public ChartPadding Padding { get; } = new ChartPadding();
		public void DrawContent(Graphics graphics, Rectangle bounds) { throw new NotImplementedException("Chart drawing is not available yet."); }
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
	public partial interface IRangeControl { }
	public partial interface IRangeControlClient {
		double GetNormalizedValue(object value);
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
	}
	/// <summary>Places the ruler and its labels: normalized values 0..1 map across the client width.</summary>
	public partial class RangeControlViewInfoCalc {
		public RangeControlViewInfoCalc(Rectangle bounds, Rectangle clientRect, Orientation orientation, double visibleScaleFactor, bool isItPrinting, UserLookAndFeel lookAndFeel)
			: this(bounds, clientRect, orientation, visibleScaleFactor, isItPrinting, lookAndFeel, new AppearanceObject()) { }
		public RangeControlViewInfoCalc(Rectangle bounds, Rectangle clientRect, Orientation orientation, double visibleScaleFactor, bool isItPrinting, UserLookAndFeel lookAndFeel, AppearanceObject appearance) {
			ClientRect = clientRect;
			RulerBounds = clientRect;
		}
		public Rectangle ClientRect { get; }
		public Rectangle RulerBounds { get; }
		public int RuleTextTopIndent { get; set; } = 2;
		public int Value2Pixel(double normalizedValue) { return ClientRect.X + (int)Math.Round(normalizedValue * ClientRect.Width); }
		public Size CalcTextSize(Graphics graphics, string text, AppearanceObject appearance) {
			return Size.Ceiling(graphics.MeasureString(text, appearance.Font ?? SystemFonts.DefaultFont));
		}
		protected virtual Rectangle CalcLabelRect(GraphicsInfoArgs info, int ruleIndex, string labelText, int xCoor, AppearanceObject paintAppearance, IRangeControlClient client, List<object> ruler) {
			return new Rectangle(new Point(xCoor, RulerBounds.Y + RuleTextTopIndent), CalcTextSize(info.Graphics, labelText, paintAppearance));
		}
	}
}
