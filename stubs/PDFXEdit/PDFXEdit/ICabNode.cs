// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.ICabNode: a node of a parameter tree (a value or named children).
namespace PDFXEdit
{
    public interface ICabNode
    {
        CoAUX_Cab this[string name] { get; }
        object v { get; set; }
        CoAUX_Cab Add(CabDataTypeID type = CabDataTypeID.dt_Unknown);
    }
}
