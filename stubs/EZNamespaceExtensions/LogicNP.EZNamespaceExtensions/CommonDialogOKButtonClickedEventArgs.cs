// Stand-in for LogicNP.EZNamespaceExtensions.CommonDialogOKButtonClickedEventArgs: OK pressed in an Open or Save
// dialog, with the text of its file name box.
using System;

namespace LogicNP.EZNamespaceExtensions
{
    public class CommonDialogOKButtonClickedEventArgs : EventArgs
    {
        public CommonDialogOKButtonClickedEventArgs(string textBoxFileName)
        {
            TextBoxFileName = textBoxFileName;
        }

        public string TextBoxFileName { get; private set; }
    }
}
