// Stand-in for the CD/DVD burner ActiveX wrapper's handler of its OnEraseDone event.
namespace AxMCDBXLib
{
    public delegate void _IMCDBControlEvents_OnEraseDoneEventHandler(object sender, _IMCDBControlEvents_OnEraseDoneEvent e);
}
