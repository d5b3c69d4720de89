// Stand-in for the DevExpress WinForms suite (not served by any registry): SkinInfo.
namespace DevExpress.Skins.Info
{
    /// <summary>Information about a registered skin. The parts import this namespace but call nothing of it.</summary>
    public class SkinInfo
    {
    }
}
