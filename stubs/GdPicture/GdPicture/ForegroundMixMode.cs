// Stand-in for GdPicture's GdPicture.ForegroundMixMode enumeration: how a region's colour is put over the page.
namespace GdPicture
{
    public enum ForegroundMixMode
    {
        /// <summary>The colour covers the area.</summary>
        ForegroundMixModeCOPYPEN = 13,
        /// <summary>The colour is laid over the page as a highlighter (the page's dark marks show through).</summary>
        ForegroundMixModeMASKPEN = 9
    }
}
