// Stand-in for the CD/DVD burner ActiveX wrapper's handler of its OnWriteDone event.
namespace AxMCDBXLib
{
    public delegate void _IMCDBControlEvents_OnWriteDoneEventHandler(object sender, _IMCDBControlEvents_OnWriteDoneEvent e);
}
