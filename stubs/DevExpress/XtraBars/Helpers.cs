// Stand-in for the main window's helpers around the bars: the document manager
// (DevExpress.XtraBars.Docking2010: MDI children stay ordinary MDI windows of their parent form),
// skins (DevExpress.Skins, DevExpress.UserSkins, SkinHelper's gallery: a skin is a stored name),
// the nav bar search panel, workspaces (DevExpress.Utils.WorkspaceManager), image collections,
// DevExpress.Images, DevExpress.Utils.Animation and DevExpress.Utils.Serializing.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.Utils.Animation;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraNavBar;

namespace DevExpress.XtraBars.Docking2010
{
    using DevExpress.XtraBars.Docking2010.Views;

    /// <summary>Makes MdiParent an MDI container; its children show as the form's MDI windows.</summary>
    public partial class DocumentManager : Component, ISupportInitialize
    {
        Form mdiParent;
        BaseView view;
        public DocumentManager(IContainer container) { container?.Add(this); }
        public Form MdiParent { get => mdiParent; set { mdiParent = value; if (value != null) value.IsMdiContainer = true; } }
        public object MenuManager { get; set; }
        public BaseView View { get => view; set { view = value; if (value != null) value.Manager = this; } }
        public List<BaseView> ViewCollection { get; } = new List<BaseView>();
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.XtraBars.Docking2010.Views
{
    /// <summary>How documents are shown; Appearance.BackColor colours the MDI area.</summary>
    public partial class BaseView : Component, ISupportInitialize
    {
        public BaseView() { Appearance.Changed += (s, e) => ApplyAppearance(); }
        internal DocumentManager Manager { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        void ApplyAppearance()
        {
            var area = Manager?.MdiParent?.Controls.OfType<MdiClient>().FirstOrDefault();
            if (area != null) Appearance.ApplyTo(area);
        }
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.XtraBars.Docking2010.Views.Tabbed
{
    public partial class DocumentGroupContainer { public object Element { get; set; } }

    public partial class TabbedView : BaseView
    {
        public TabbedView(IContainer container) { container?.Add(this); }
        public DocumentGroupContainer RootContainer { get; } = new DocumentGroupContainer();
    }
}

namespace DevExpress.Skins
{
    /// <summary>Skins are looks: the manager only keeps the names that a skin gallery lists.</summary>
    public static partial class SkinManager
    {
        internal static readonly List<string> SkinNames = new List<string> { "DevExpress Style", "Light", "Dark", "Blue", "Black", "Silver" };
        public static void EnableFormSkins() { }
    }
}

namespace DevExpress.UserSkins
{
    public static partial class BonusSkins
    {
        /// <summary>Adds the extra skin names to the ones a gallery lists.</summary>
        public static void Register()
        {
            foreach (var name in new[] { "Spring", "Summer", "Autumn", "Winter" })
                if (!Skins.SkinManager.SkinNames.Contains(name)) Skins.SkinManager.SkinNames.Add(name);
        }
    }
}

namespace DevExpress.LookAndFeel
{
    public partial class UserLookAndFeel
    {
        public UserLookAndFeel ActiveLookAndFeel => this;
    }

    public static partial class LookAndFeelHelper
    {
        /// <summary>Skins draw nothing of their own here, so a system colour stays itself.</summary>
        public static Color GetSystemColor(UserLookAndFeel lookAndFeel, Color color) => color;
    }
}

namespace DevExpress.XtraBars.Helpers
{
    public enum SearchCriteria { Contains }

    public static partial class SkinHelper
    {
        /// <summary>Fills the gallery with the skin names; picking one makes it the default skin.</summary>
        public static void InitSkinGallery(RibbonGalleryBarItem galleryItem, bool useDefaultCustomization)
        {
            var gallery = galleryItem.Gallery;
            var group = new GalleryItemGroup { Caption = "Skins" };
            var names = Skins.SkinManager.SkinNames.ToList();
            if (!names.Contains(UserLookAndFeel.Default.SkinName)) names.Insert(0, UserLookAndFeel.Default.SkinName);
            foreach (var name in names)
                group.Items.Add(new GalleryItem(null, name, "") { Tag = name, Checked = name == UserLookAndFeel.Default.SkinName });
            gallery.Groups.Clear();
            gallery.Groups.Add(group);
            gallery.ItemClick += (s, e) =>
            {
                UserLookAndFeel.Default.SetSkinStyle((string)e.Item.Tag);
                foreach (var item in group.Items) item.Checked = item == e.Item;
            };
        }
    }

    public static partial class SearchHelper
    {
        /// <summary>Puts a search box on top of the nav bar that shows only the links whose captions contain its text.</summary>
        public static void CreateSearchPanel(NavBarControl navBar, SearchCriteria criteria) => navBar.CreateSearchBox();
    }
}

namespace DevExpress.Utils
{
    /// <summary>Keeps named workspaces: a workspace is the target form's bounds and window state.</summary>
    public partial class WorkspaceManager : Component
    {
        readonly Dictionary<string, Tuple<Rectangle, FormWindowState>> saved = new Dictionary<string, Tuple<Rectangle, FormWindowState>>();
        public Control TargetControl { get; set; }
        public BaseTransition TransitionType { get; set; }
        public List<string> Workspaces => saved.Keys.ToList();

        public void CaptureWorkspace(string name)
        {
            var form = TargetControl as Form;
            saved[name] = Tuple.Create(TargetControl.Bounds, form?.WindowState ?? FormWindowState.Normal);
        }

        public void ApplyWorkspace(string name)
        {
            if (!saved.TryGetValue(name, out var layout)) return;
            if (TargetControl is Form form) form.WindowState = layout.Item2;
            if (layout.Item2 == FormWindowState.Normal) TargetControl.Bounds = layout.Item1;
        }
    }

    public partial class ImageCollectionStreamer { }

    /// <summary>Images by index. The stream of stored images is kept, not read.</summary>
    public partial class ImageCollection : Component, ISupportInitialize
    {
        public ImageCollection() { }
        public ImageCollection(IContainer container) { container?.Add(this); }
        public Size ImageSize { get; set; } = new Size(16, 16);
        public ImageCollectionStreamer ImageStream { get; set; }
        public Color TransparentColor { get; set; }
        public ImageCollectionImages Images { get; } = new ImageCollectionImages();

        public void InsertGalleryImage(string name, string resourcePath, Image image, int index)
        {
            while (Images.Count < index) Images.Add(null);
            Images.Insert(index, image);
            Images.SetKeyName(index, name);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }

    public partial class ImageCollectionImages : List<Image>
    {
        /// <summary>Names an image for the designer; nothing here looks images up by name.</summary>
        public void SetKeyName(int index, string name) { }
    }
}

namespace DevExpress.Utils.Animation
{
    public partial class BaseTransition { }
    public partial class PushTransition : BaseTransition { }
}

namespace DevExpress.Images
{
    /// <summary>Named stock images; each is a blank placeholder here.</summary>
    public partial class ImageResourceCache
    {
        public static ImageResourceCache Default { get; } = new ImageResourceCache();
        public Image GetImage(string path) => new Bitmap(16, 16);
    }
}

namespace DevExpress.Utils.Serializing
{
    [AttributeUsage(AttributeTargets.Property)]
    public partial class XtraSerializablePropertyAttribute : Attribute { }
}
