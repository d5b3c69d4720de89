// Stand-in for the DevExpress WinForms suite (not served by any registry): SkinElement.
using System.Drawing;

namespace DevExpress.Skins
{
    /// <summary>One element of a skin (its margins and colours).</summary>
    public class SkinElement
    {
        public SkinElement(string name) { ElementName = name; }
        public string ElementName { get; }
        public SkinPaddingEdges ContentMargins { get; } = new SkinPaddingEdges();
        public Color Color { get; set; } = Color.Empty;
    }
}
