// Stand-in for the DevExpress WinForms suite (not served by any registry): EditorButton.
using System;
using System.Drawing;
using DevExpress.Utils;

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>A button of a button editor (shown as a real Button at the editor's side).</summary>
    public class EditorButton
    {
        ButtonPredefines kind = ButtonPredefines.Ellipsis;
        string caption = ""; bool enabled = true, visible = true, isLeft; int width = -1; string toolTip = "";
        internal Action Changed;

        public EditorButton() { }
        public EditorButton(ButtonPredefines kind) { this.kind = kind; }
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft,
            EditorButtonImageOptions imageOptions, KeyShortcut shortcut, SerializableAppearanceObject appearance,
            SerializableAppearanceObject appearanceHovered, SerializableAppearanceObject appearancePressed,
            SerializableAppearanceObject appearanceDisabled, string toolTip, object tag, SuperToolTip superTip, ToolTipAnchor toolTipAnchor)
        {
            this.kind = kind; this.caption = caption ?? ""; this.width = width; this.enabled = enabled; this.visible = visible; this.isLeft = isLeft;
            if (imageOptions != null) ImageOptions = imageOptions;
            // This stub drops appearanceHovered, appearancePressed, appearanceDisabled and
            // toolTipAnchor, which the DevExpress button keeps.
            Shortcut = shortcut; Appearance.Assign(appearance); this.toolTip = toolTip ?? ""; Tag = tag; SuperTip = superTip;
        }
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft,
            ImageLocation imageLocation, Image image, KeyShortcut shortcut, SerializableAppearanceObject appearance,
            string toolTip, object tag, SuperToolTip superTip, bool enableImageTransparency)
        {
            this.kind = kind; this.caption = caption ?? ""; this.width = width; this.enabled = enabled; this.visible = visible; this.isLeft = isLeft;
            // enableImageTransparency is ignored here, unlike in DevExpress, so
            // ImageOptions.EnableTransparency stays false.
            ImageOptions.Location = imageLocation; ImageOptions.Image = image; Shortcut = shortcut; Appearance.Assign(appearance);
            this.toolTip = toolTip ?? ""; Tag = tag; SuperTip = superTip;
        }

        public ButtonPredefines Kind { get => kind; set { kind = value; Changed?.Invoke(); } }
        public string Caption { get => caption; set { caption = value ?? ""; Changed?.Invoke(); } }
        public int Width { get => width; set { width = value; Changed?.Invoke(); } }
        public bool Enabled { get => enabled; set { enabled = value; Changed?.Invoke(); } }
        public bool Visible { get => visible; set { visible = value; Changed?.Invoke(); } }
        public bool IsLeft { get => isLeft; set { isLeft = value; Changed?.Invoke(); } }
        public string ToolTip { get => toolTip; set { toolTip = value ?? ""; Changed?.Invoke(); } }
        public object Tag { get; set; }
        public SuperToolTip SuperTip { get; set; }
        public KeyShortcut Shortcut { get; set; } = KeyShortcut.Empty;
        public SerializableAppearanceObject Appearance { get; } = new SerializableAppearanceObject();
        public EditorButtonImageOptions ImageOptions { get; private set; } = new EditorButtonImageOptions();
        public Image Image { get => ImageOptions.Image; set { ImageOptions.Image = value; Changed?.Invoke(); } }
        public ImageLocation ImageLocation { get => ImageOptions.Location; set => ImageOptions.Location = value; }
        public int Index => Collection?.IndexOf(this) ?? -1;
        internal EditorButtonCollection Collection { get; set; }

        /// <summary>The text a real button shows for this kind.</summary>
        internal string DisplayText
        {
            get
            {
                // DevExpress paints a skin glyph for each predefined kind, while this stub shows a
                // text character on a WinForms button; as in DevExpress, Caption shows only on a
                // Glyph button.
                if (!string.IsNullOrEmpty(caption) && (kind == ButtonPredefines.Glyph)) return caption;
                switch (kind)
                {
                    case ButtonPredefines.Ellipsis: return "...";
                    case ButtonPredefines.Close: case ButtonPredefines.Delete: case ButtonPredefines.Clear: return "\u00d7";
                    case ButtonPredefines.Right: case ButtonPredefines.SpinRight: return ">";
                    case ButtonPredefines.Left: case ButtonPredefines.SpinLeft: return "<";
                    case ButtonPredefines.Up: case ButtonPredefines.SpinUp: return "\u25b2";
                    case ButtonPredefines.Down: case ButtonPredefines.SpinDown: case ButtonPredefines.Combo: case ButtonPredefines.DropDown: return "\u25bc";
                    case ButtonPredefines.OK: return "OK";
                    case ButtonPredefines.Plus: return "+";
                    case ButtonPredefines.Minus: return "-";
                    case ButtonPredefines.Undo: return "\u21b6";
                    case ButtonPredefines.Redo: return "\u21b7";
                    case ButtonPredefines.Search: return "\u2315";
                    default: return caption;
                }
            }
        }
    }
}
