// Stand-in for the DevExpress WinForms suite (not served by any registry): SkinInfo.
namespace DevExpress.Skins.Info
{
    /// <summary>Name of a registered skin (the stand-in registers no skin assemblies).</summary>
    public class SkinInfo
    {
        public SkinInfo(string name) { Name = name; }
        public string Name { get; }
    }
}
