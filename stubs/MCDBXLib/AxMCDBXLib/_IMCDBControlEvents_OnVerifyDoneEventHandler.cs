// Stand-in for the CD/DVD burner ActiveX wrapper's handler of its OnVerifyDone event.
namespace AxMCDBXLib
{
    public delegate void _IMCDBControlEvents_OnVerifyDoneEventHandler(object sender, _IMCDBControlEvents_OnVerifyDoneEvent e);
}
