/*
 * Declares two style settings contracts that are also XML serializable elements.
 */
namespace DevExpress.DashboardCommon.Native {
    using System.Drawing;
    using DevExpress.Utils.Serializing;
    using DevExpress.Utils.Serializing.Helpers;

    /// <summary>
    /// BackColor is nullable and may be left unset, while AppearanceType can only be read.
    /// </summary>
    public interface IBackColorStyleSettings: IStyleSettings, IXmlSerializableElement {
        Color? BackColor { get; set; }
        FormatConditionAppearanceType AppearanceType { get; }
    }
    /// <summary>
    /// Color is nullable; PredefinedColor, unlike AppearanceType above, can be set.
    /// </summary>
    public interface IBarColorStyleSettings: IStyleSettings, IXmlSerializableElement {
        Color? Color { get; set; }
        FormatConditionAppearanceType PredefinedColor { get; set; }
    }
}
