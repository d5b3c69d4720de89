// Stand-in for the VSPDFEditorX ActiveX's IVSPDFLinkAnnotationObj: a link annotation (it goes to a page of
// the document, or opens an address).
namespace VSPDFEditorX
{
    public interface IVSPDFLinkAnnotationObj : IVSPDFAnnotationObj
    {
        /// <summary>The page (1-based) the link goes to; 0 when it opens an address.</summary>
        int Page { get; set; }
        /// <summary>The address the link opens; "" when it goes to a page.</summary>
        string URL { get; set; }
    }
}
