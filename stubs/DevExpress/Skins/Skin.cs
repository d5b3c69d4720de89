// Stand-in for the DevExpress WinForms suite (not served by any registry): Skin.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace DevExpress.Skins
{
    /// <summary>A skin: its named elements.</summary>
    public class Skin
    {
        readonly Dictionary<string, SkinElement> elements = new Dictionary<string, SkinElement>(StringComparer.OrdinalIgnoreCase);
        public Skin(string name) { Name = name; }
        public string Name { get; }
        public SkinElement this[string elementName] { get { if (!elements.TryGetValue(elementName, out var e)) elements[elementName] = e = new SkinElement(elementName); return e; } }
    }
}
