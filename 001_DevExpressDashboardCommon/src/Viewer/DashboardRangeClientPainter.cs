/*
 * Lets a chart serve as the drawn content of a range control and lays out that control's ruler
 * labels for export. DashboardRangeClientPainter owns a ChartContainer, exposes it through the
 * dashboard chart interfaces, relays its per-point custom-draw event and paints the chart into
 * bounds it is given. The export view info makes the range control's layout use
 * DashboardRangeControlViewInfoCalc, which centres each discrete-scale label between its mark and
 * the next one.
 */
using System;
using System.Drawing;
using DevExpress.XtraEditors.ViewInfo;
using DevExpress.Utils.Drawing;
using System.Collections;
using System.ComponentModel.Design;
using DevExpress.DashboardCommon.Printing;
using DevExpress.Utils.Serializing;
using DevExpress.XtraCharts;
using DevExpress.DashboardCommon.Printing.Native;
using DevExpress.XtraEditors;
using DevExpress.Utils;
using DevExpress.DashboardExport;
namespace DevExpress.DashboardCommon.Viewer {
    public class DashboardRangeClientPainter : IDisposable, IDashboardExportChartControl, IDashboardRangeClientPainter {
        readonly ChartContainer chartContainer = new ChartContainer();        
        public DashboardRangeClientPainter() {
            // Re-raises the container's event with this painter as sender, so subscribers added
            // through IDashboardChartBase see the painter, not the inner container; nothing is
            // raised when no handler is attached.
            chartContainer.CustomDrawSeriesPoint += (sender, e) => {
                if(CustomDrawSeriesPoint != null)
                    CustomDrawSeriesPoint(this, e);
            };
            chartContainer.Border.Visibility = DevExpress.Utils.DefaultBoolean.True;
            Chart.Legend.Visibility = DevExpress.Utils.DefaultBoolean.True;
            // Zero padding on all four sides lets the chart fill the whole bounds passed to
            // DrawContent.
            Chart.Padding.Bottom = 0;
            Chart.Padding.Left = 0;
            Chart.Padding.Right = 0;
            Chart.Padding.Top = 0;
        }
        public void Dispose() {
            Dispose(true);
        }
        /// <summary>
        /// Only the owned ChartContainer is released; it is created with the painter and never
        /// replaced.
        /// </summary>
        protected virtual void Dispose(bool disposing) {
            if(disposing) {
                chartContainer.Dispose();
            }
        }
        /// <summary>
        /// Nesting depth of BeginUpdate calls; the container sees a single BeginUpdate/EndUpdate
        /// pair however deeply the calls nest. Example: Begin, Begin, End, End reaches the
        /// container only on the first and the last call.
        /// </summary>
        int updateLockCounter = 0;
        #region IDashboardChartBase Members
        /// <summary>
        /// Stored only; nothing in this class reads it or applies it to the container.
        /// </summary>
        bool IDashboardChartBase.BorderVisible { get; set; }
        DevExpress.XtraCharts.Diagram IDashboardChartBase.Diagram {
            get { return chartContainer.Diagram; }
            set { chartContainer.Diagram = value; }
        }
        /// <summary>
        /// Each read wraps the container's legend in a new DashboardChartLegend.
        /// </summary>
        IDashboardChartLegend IDashboardChartControl.Legend { get { return new DashboardChartLegend(chartContainer.Legend); } }
        IList IDashboardChartBase.Series { get { return chartContainer.Series; } }
        Size IDashboardChartControl.Size { get; set; }
        bool IDashboardChartBase.IsInUpdate { get { return updateLockCounter > 0; } }
        void IDashboardChartBase.BeginUpdate() {
            if(updateLockCounter == 0)
                chartContainer.BeginUpdate();
            updateLockCounter++;
        }
        void IDashboardChartBase.EndUpdate() {
            updateLockCounter--;
            if(updateLockCounter == 0)
                chartContainer.EndUpdate();
        }
        void IDashboardChartBase.Invalidate() {
            chartContainer.Invalidate();
        }
        #endregion;
        private event EventHandler<CustomDrawSeriesPointEventArgs> CustomDrawSeriesPoint;
        event EventHandler<CustomDrawSeriesPointEventArgs> IDashboardChartBase.CustomDrawSeriesPoint {
            add { CustomDrawSeriesPoint += value; }
            remove { CustomDrawSeriesPoint -= value; }
        }
        /// <summary>
        /// Empty accessors: axis-label and crosshair handlers are not stored and are never raised.
        /// </summary>
        event EventHandler<CustomDrawAxisLabelEventArgs> IDashboardChartControl.CustomDrawAxisLabel { add { } remove { } }
        event EventHandler<CustomDrawCrosshairEventArgs> IDashboardChartControl.CustomDrawCrosshair { add { } remove { } }
        public XtraPrinting.IPrintable Printable { get { return chartContainer.Printable; } }        
        public bool SeriesPointSelectionEnabled { get; set; }
        public DevExpress.XtraCharts.Native.Chart Chart { get { return chartContainer.Chart; } }
        /// <summary>
        /// Draws the wrapped chart into the caller's graphics within the given bounds.
        /// </summary>
        void IDashboardRangeClientPainter.DrawContent(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds) {
            Chart.DrawContent(graphics, bounds);
        }
    }
    public class DashboardExportRangeContolViewInfo : RangeContolViewInfoBase {
        public DashboardExportRangeContolViewInfo(IRangeControl rangeControl) : base(rangeControl) {
        }
        /// <summary>
        /// Uses Bounds as both the outer and the client rectangle, with horizontal orientation, a
        /// scale factor of 1.0 and the printing flag set.
        /// </summary>
        protected override RangeControlViewInfoCalc CreateCalculator() {
            return new DashboardRangeControlViewInfoCalc(Bounds, Bounds, System.Windows.Forms.Orientation.Horizontal, 1.0, true, LookAndFeel);
        }
    }
    public class DashboardRangeControlViewInfoCalc : RangeControlViewInfoCalc {
        public DashboardRangeControlViewInfoCalc(Rectangle bounds, Rectangle clientRect, System.Windows.Forms.Orientation orientation, double visibleScaleFactor, bool isItPrinting, LookAndFeel.UserLookAndFeel lookAndFeel) : base(bounds, clientRect, orientation, visibleScaleFactor, isItPrinting, lookAndFeel) { }
        public DashboardRangeControlViewInfoCalc(Rectangle bounds, Rectangle clientRect, System.Windows.Forms.Orientation orientation, double visibleScaleFactor, bool isItPrinting, LookAndFeel.UserLookAndFeel lookAndFeel, AppearanceObject app) : base(bounds, clientRect, orientation, visibleScaleFactor, isItPrinting, lookAndFeel, app) { }
        /// <summary>
        /// The cast requires the client to be a DashboardRangeControlClient; any other client type
        /// throws InvalidCastException.
        /// </summary>
        protected override Rectangle CalcLabelRect(GraphicsInfoArgs info, int ruleIndex, string labelText, int xCoor, AppearanceObject paintAppearance, IRangeControlClient client, System.Collections.Generic.List<object> ruler) {
            DashboardRangeControlClient dashboardClient = (DashboardRangeControlClient)client;
            if(dashboardClient.IsDiscreteScale) {
                Size labelSize = CalcTextSize(info.Graphics, labelText, paintAppearance);
                // The last mark has no following mark to centre against, and continuous scales
                // keep the base placement.
                if(ruleIndex != ruler.Count - 1) {                    
                    int nextMarkX = Value2Pixel(client.GetNormalizedValue(ruler[ruleIndex + 1]));
                    int labelTextWidth = labelSize.Width;
                    // Centres the label in the gap up to the next mark: with xCoor 100, the next
                    // mark at 160 and a width of 40, x becomes 100 + (160 - 100 - 40) / 2 = 110.
                    xCoor = xCoor + (nextMarkX - xCoor - labelTextWidth) / 2;
                    if(xCoor < 0)
                        xCoor = 0;
                    // This clamp runs after the left one, so a label wider than the client area
                    // ends up with a negative x.
                    if(xCoor + labelTextWidth > ClientRect.Width)                        
                        xCoor = ClientRect.Width - labelTextWidth;                    
                    return new Rectangle(xCoor , RulerBounds.Y + this.RuleTextTopIndent, labelTextWidth, labelSize.Height);
                }
            }
            return base.CalcLabelRect(info, ruleIndex, labelText, xCoor, paintAppearance, client, ruler);
        }
    }
}
