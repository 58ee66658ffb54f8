/*
 * Describes how a bar is drawn: color, axis flags and two decimal positions, each readable and
 * writable.
 */
namespace DevExpress.DashboardCommon.Native {
    using System.Drawing;

    public interface IBarStyleSettingsInfo {
        Color Color { get; set; }
        bool ShowBarOnly { get; set; }
        bool AllowNegativeAxis { get; set; }
        bool DrawAxis { get; set; }
        decimal NormalizedValue { get; set; }
        decimal ZeroPosition { get; set; }
    }
}
