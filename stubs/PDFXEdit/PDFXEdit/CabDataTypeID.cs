// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.CabDataTypeID enumeration: the type of a parameter-tree value.
namespace PDFXEdit
{
    public enum CabDataTypeID
    {
        dt_Unknown = 0,
    }
}
