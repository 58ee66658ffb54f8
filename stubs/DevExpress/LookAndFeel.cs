// Stand-in for DevExpress.LookAndFeel: skins are looks, kept as plain stored names.
namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat, UltraFlat, Style3D, Office2003, Skin }

    public partial class UserLookAndFeel
    {
        public static UserLookAndFeel Default { get; } = new UserLookAndFeel();
        public string SkinName { get; set; } = "DevExpress Style";
        public LookAndFeelStyle Style { get; set; } = LookAndFeelStyle.Skin;
        public UserLookAndFeel ParentLookAndFeel { get; set; }
        /// <summary>
        /// Stores only the name; DevExpress's SetSkinStyle also switches Style to Skin.
        /// </summary>
        public void SetSkinStyle(string skinName) { SkinName = skinName; }
    }
}
