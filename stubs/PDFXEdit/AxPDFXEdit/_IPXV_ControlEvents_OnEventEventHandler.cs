// Stand-in for the PDF-XChange editor ActiveX wrapper's handler of its OnEvent event.
namespace AxPDFXEdit
{
    public delegate void _IPXV_ControlEvents_OnEventEventHandler(object sender, _IPXV_ControlEvents_OnEventEvent e);
}
