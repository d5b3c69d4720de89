// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.LinkPersistInfo, how designer code describes one link of a bar, menu or submenu.
namespace DevExpress.XtraBars
{
    public class LinkPersistInfo
    {
        public LinkPersistInfo()
        {
            Visible = true;
        }

        public LinkPersistInfo(BarItem item) : this()
        {
            Item = item;
        }

        public LinkPersistInfo(BarItem item, bool beginGroup) : this(item)
        {
            BeginGroup = beginGroup;
        }

        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, BarItemPaintStyle paintStyle) : this(item)
        {
            UserDefine = userDefine;
            PaintStyle = paintStyle;
        }

        public LinkPersistInfo(BarLinkUserDefines userDefine, bool mostRecentlyUsed, BarItem item, bool beginGroup) : this(item, beginGroup)
        {
            UserDefine = userDefine;
            MostRecentlyUsed = mostRecentlyUsed;
        }

        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup, bool mostRecentlyUsed, bool visible, int width)
            : this(item, beginGroup)
        {
            UserDefine = userDefine;
            Caption = caption;
            MostRecentlyUsed = mostRecentlyUsed;
            Visible = visible;
            Width = width;
        }

        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup, bool mostRecentlyUsed, bool visible, int width, object glyph, BarItemPaintStyle paintStyle)
            : this(userDefine, item, caption, beginGroup, mostRecentlyUsed, visible, width)
        {
            Glyph = glyph;
            PaintStyle = paintStyle;
        }

        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup, bool mostRecentlyUsed, bool visible, int width, object glyph, BarItemPaintStyle paintStyle, string keyTip, string dropDownKeyTip)
            : this(userDefine, item, caption, beginGroup, mostRecentlyUsed, visible, width, glyph, paintStyle)
        {
            KeyTip = keyTip;
            DropDownKeyTip = dropDownKeyTip;
        }

        public BarItem Item { get; set; }
        public bool BeginGroup { get; set; }
        internal BarLinkUserDefines UserDefine { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
        public string Caption { get; set; }
        internal bool MostRecentlyUsed { get; set; }
        public bool Visible { get; set; }
        public int Width { get; set; }
        public object Glyph { get; set; }
        public string KeyTip { get; set; }
        internal string DropDownKeyTip { get; set; }

        // Makes the link this entry describes in the given owner.
        internal BarItemLink CreateLink(BarItemLinkCollection links)
        {
            if (Item == null) return null;
            BarItemLink link = links.Add(Item, BeginGroup);
            link.Visible = Visible;
            if ((UserDefine & BarLinkUserDefines.Caption) != 0 && !string.IsNullOrEmpty(Caption)) link.UserCaption = Caption;
            if ((UserDefine & BarLinkUserDefines.PaintStyle) != 0) link.UserPaintStyle = PaintStyle;
            if ((UserDefine & BarLinkUserDefines.Width) != 0) link.UserWidth = Width;
            if ((UserDefine & BarLinkUserDefines.KeyTip) != 0) link.KeyTip = KeyTip;
            return link;
        }
    }
}
