// Stand-in for the PDF-XChange editor's user-interface extension (IUIX_Inst): its commands, menus and icons.
using System.Drawing;
using System.IO;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class UiInst : IUIX_Inst
    {
        private readonly EditorHost host;
        private int menus;

        public UiInst(EditorHost host) { this.host = host; }

        public IUIX_CmdManager CmdManager { get { return host.Cmds; } }

        public IUIX_CmdMenu CreateCmdMenu() { return new UiCmdBar(host, "menu." + (++menus)); }

        /// <summary>An icon from an image in the stream (a PNG file, say).</summary>
        public IUIX_Icon CreateIconFromIStream(IStream stream)
        {
            var bytes = new MemoryStream();
            var buffer = new byte[8192];
            int n;
            while ((n = stream.Read(buffer, buffer.Length)) > 0)
                bytes.Write(buffer, 0, n);
            bytes.Position = 0;
            return new UiIcon(new Bitmap(bytes));
        }
    }
}
