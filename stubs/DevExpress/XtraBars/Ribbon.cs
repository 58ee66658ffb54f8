// Stand-in for DevExpress.XtraBars.Ribbon: the ribbon form, the ribbon (a TabControl: one tab a
// page, each page a ToolStrip showing its groups' items as buttons), the ribbon status bar (a
// StatusStrip) and galleries (a ListView of image items). Skins and paint styles are stored only.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.Utils
{
    public enum Locations { Default, Top }
}

namespace DevExpress.XtraBars.Ribbon
{
    [Flags] public enum RibbonItemStyles { Default = 0, Large = 1, SmallWithText = 2 }

    /// <summary>A form with a ribbon and a ribbon status bar; the program uses it as its MDI container.</summary>
    public partial class RibbonForm : XtraForm
    {
        public RibbonControl Ribbon { get; set; }
        public RibbonStatusBar StatusBar { get; set; }
        public DefaultBoolean AllowFormGlass { get; set; }
    }

    public partial class ApplicationMenu : PopupMenu
    {
        public ApplicationMenu(IContainer container) : base(container) { }
        /// <summary>
        /// ShowRightPane is only stored in this stub, whereas the DevExpress application menu shows
        /// a right pane beside its items when it is true.
        /// </summary>
        public bool ShowRightPane { get; set; }
    }

    /// <summary>The ribbon: a tab per page. Minimized leaves only the tab headers (a double click on
    /// them toggles it, as ExpandCollapseItem does).</summary>
    public partial class RibbonControl : TabControl, ISupportInitialize
    {
        bool minimized;
        int fullHeight = 143;

        public RibbonControl()
        {
            Dock = DockStyle.Top;
            Height = fullHeight;
            Pages.Added = page => { page.Ribbon = this; TabPages.Add(page); page.ShowGroups(); };
            ExpandCollapseItem.ItemClick += (s, e) => Minimized = !Minimized;
        }

        internal bool Initializing { get; private set; }
        public NotifyingCollection<RibbonPage> Pages { get; } = new NotifyingCollection<RibbonPage>();
        public List<BarItem> Items { get; } = new List<BarItem>();
        public BarItem ExpandCollapseItem { get; } = new BarButtonItem { Caption = "Minimize the Ribbon" };
        public BarItemLinkCollection QuickToolbarItemLinks { get; } = new BarItemLinkCollection();
        public BarItemLinkCollection PageHeaderItemLinks { get; } = new BarItemLinkCollection();
        public List<RepositoryItem> RepositoryItems { get; } = new List<RepositoryItem>();
        public ImageCollection Images { get; set; }
        public ImageCollection LargeImages { get; set; }
        public int MaxItemId { get; set; }
        public object ApplicationButtonDropDownControl { get; set; }
        public string ApplicationButtonText { get; set; }
        public RibbonStatusBar StatusBar { get; set; }

        public bool Minimized
        {
            get => minimized;
            set { minimized = value; Height = value ? Math.Max(ItemSize.Height, Font.Height + 8) + 4 : fullHeight; }
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            if (!minimized) fullHeight = Height;
            base.OnSizeChanged(e);
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            Minimized = !Minimized;
        }

        public void BeginInit() { Initializing = true; }
        public void EndInit()
        {
            Initializing = false;
            foreach (var page in Pages) page.ShowGroups();
        }
    }

    /// <summary>A ribbon tab; its groups' items are buttons on a ToolStrip, each group followed by its caption.</summary>
    public partial class RibbonPage : TabPage
    {
        readonly ToolStrip strip = new ToolStrip { Dock = DockStyle.Fill, GripStyle = ToolStripGripStyle.Hidden, LayoutStyle = ToolStripLayoutStyle.Flow };

        public RibbonPage()
        {
            Controls.Add(strip);
            Groups.Added = group => group.Page = this;
            Groups.Changed = ShowGroups;
        }

        internal RibbonControl Ribbon { get; set; }
        public NotifyingCollection<RibbonPageGroup> Groups { get; } = new NotifyingCollection<RibbonPageGroup>();

        internal void ShowGroups()
        {
            if (Ribbon == null || Ribbon.Initializing) return;
            var links = new List<BarItemLink>();
            foreach (var group in Groups) links.AddRange(group.ItemLinks);
            BarItem.ShowLinks(strip.Items, links, false);
            int index = 0;
            foreach (var group in Groups)
            {
                index += group.ItemLinks.Count;
                strip.Items.Insert(index++, new ToolStripLabel(group.Text) { ForeColor = SystemColors.GrayText });
                strip.Items.Insert(index++, new ToolStripSeparator());
            }
        }
    }

    public partial class RibbonPageGroup : Component
    {
        string text;
        public RibbonPageGroup() { ItemLinks.Changed = () => Page?.ShowGroups(); }
        internal RibbonPage Page { get; set; }
        public string Name { get; set; }
        public string Text { get => text; set { text = value; Page?.ShowGroups(); } }
        public bool AllowTextClipping { get; set; } = true;
        /// <summary>
        /// AllowTextClipping and ShowCaptionButton are only stored here, whereas DevExpress draws a
        /// caption button in the group's caption when ShowCaptionButton is true.
        /// </summary>
        public bool ShowCaptionButton { get; set; } = true;
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
    }

    /// <summary>The status bar under the ribbon: its links are shown as status labels and buttons.</summary>
    public partial class RibbonStatusBar : StatusStrip
    {
        public RibbonStatusBar() { ItemLinks.Changed = () => BarItem.ShowLinks(Items, ItemLinks, false); }
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public RibbonControl Ribbon { get; set; }
    }

    public delegate void GalleryItemClickEventHandler(object sender, GalleryItemClickEventArgs e);

    public partial class GalleryItemClickEventArgs : EventArgs
    {
        public GalleryItemClickEventArgs(BaseGallery gallery, GalleryItem item) { Gallery = gallery; Item = item; }
        public BaseGallery Gallery { get; }
        public GalleryItem Item { get; }
    }

    public partial class GalleryItem
    {
        public GalleryItem() { }
        public GalleryItem(Image image, string caption, string description) { Image = image; Caption = caption; Description = description; }
        public Image Image { get; set; }
        public string Caption { get; set; }
        public string Description { get; set; }
        public object Tag { get; set; }
        /// <summary>
        /// Checked is only kept on the item: the list that GalleryControl shows does not mark
        /// checked items, unlike DevExpress galleries, which draw a checked item as selected.
        /// </summary>
        public bool Checked { get; set; }
    }

    public partial class GalleryItemGroup
    {
        public GalleryItemGroup() { Items.Changed = () => Gallery?.OnChanged(); }
        internal BaseGallery Gallery { get; set; }
        public string Caption { get; set; }
        public NotifyingCollection<GalleryItem> Items { get; } = new NotifyingCollection<GalleryItem>();
    }

    public partial class GalleryAppearances
    {
        public BarItemAppearances ItemCaptionAppearance { get; } = new BarItemAppearances();
    }

    /// <summary>Groups of image items; ItemClick/ItemDoubleClick are raised by the control that shows them.</summary>
    public partial class BaseGallery
    {
        public BaseGallery()
        {
            Groups.Added = group => group.Gallery = this;
            Groups.Changed = OnChanged;
        }

        internal event Action Changed;
        internal void OnChanged() => Changed?.Invoke();

        public NotifyingCollection<GalleryItemGroup> Groups { get; } = new NotifyingCollection<GalleryItemGroup>();
        public Size ImageSize { get; set; } = new Size(32, 32);
        public bool ShowItemText { get; set; }
        public ImageLayoutMode ItemImageLayout { get; set; }
        public Locations ItemImageLocation { get; set; }
        /// <summary>
        /// ColumnCount and RowCount are only stored, as are the image layout and hover settings:
        /// the list view places items by its own width, whereas a DevExpress gallery lays its items
        /// out in ColumnCount columns.
        /// </summary>
        public int ColumnCount { get; set; }
        public int RowCount { get; set; }
        public bool AllowHoverImages { get; set; }
        public bool FixedHoverImageSize { get; set; }
        public GalleryAppearances Appearance { get; } = new GalleryAppearances();

        public event GalleryItemClickEventHandler ItemClick;
        public event GalleryItemClickEventHandler ItemDoubleClick;
        internal void RaiseItemClick(GalleryItem item) => ItemClick?.Invoke(this, new GalleryItemClickEventArgs(this, item));
        internal void RaiseItemDoubleClick(GalleryItem item) => ItemDoubleClick?.Invoke(this, new GalleryItemClickEventArgs(this, item));

        /// <summary>Removes every item from every group.</summary>
        public void DestroyItems()
        {
            foreach (var group in Groups) group.Items.Clear();
            OnChanged();
        }
    }

    /// <summary>Shows a gallery in its client (a ListView): one list group per gallery group, items with
    /// their images and captions. A click or double click on an item raises the gallery's events.</summary>
    public partial class GalleryControl : Panel, ISupportInitialize
    {
        GalleryControlClient client;

        public GalleryControl() { Gallery.Changed += ShowItems; }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public BaseGallery Gallery { get; } = new BaseGallery();
        public int DesignGalleryGroupIndex { get; set; }
        public int DesignGalleryItemIndex { get; set; }

        internal GalleryControlClient Client
        {
            get
            {
                if (client == null) Controls.Add(new GalleryControlClient { GalleryControl = this });
                return client;
            }
            set
            {
                client = value;
                client.Dock = DockStyle.Fill;
                client.MouseClick += (s, e) => RaiseFor(client.GetItemAt(e.X, e.Y), false);
                client.MouseDoubleClick += (s, e) => RaiseFor(client.GetItemAt(e.X, e.Y), true);
                ShowItems();
            }
        }

        void RaiseFor(ListViewItem shown, bool twice)
        {
            if (!(shown?.Tag is GalleryItem item)) return;
            if (twice) Gallery.RaiseItemDoubleClick(item); else Gallery.RaiseItemClick(item);
        }

        void ShowItems()
        {
            var list = Client;
            var images = new ImageList { ImageSize = Gallery.ImageSize, ColorDepth = ColorDepth.Depth32Bit };
            list.BeginUpdate();
            list.Items.Clear();
            list.Groups.Clear();
            list.LargeImageList?.Dispose();
            list.LargeImageList = images;
            foreach (var group in Gallery.Groups)
            {
                var shownGroup = list.Groups.Add(group.Caption, group.Caption);
                foreach (var item in group.Items)
                {
                    if (item.Image != null) images.Images.Add(item.Image);
                    list.Items.Add(new ListViewItem(Gallery.ShowItemText ? item.Caption : "", item.Image != null ? images.Images.Count - 1 : -1, shownGroup) { Tag = item });
                }
            }
            list.EndUpdate();
        }

        public void BeginInit() { }
        public void EndInit() { }
    }

    public partial class GalleryControlClient : ListView
    {
        GalleryControl owner;
        public GalleryControlClient() { View = View.LargeIcon; MultiSelect = false; }
        public GalleryControl GalleryControl
        {
            get => owner;
            set { owner = value; value.Client = this; }
        }
    }
}
