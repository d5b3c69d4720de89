// Stand-in for the PDF-XChange editor's PDF core (IPXC_Inst): opens PDF files, asking the caller's callback for a
// password when one is needed.
using System;
using System.IO;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class PxcInst : IPXC_Inst
    {
        public IPXC_Document OpenDocumentFromFile(string path, IPXC_DocAuthCallback auth, object progress = null, int flags = 0, int flags2 = 0)
        {
            var document = new PxcDocument(File.ReadAllBytes(path));
            if (!document.CanOpen())
            {
                if (auth != null)
                    auth.AuthDoc(document, 0);
                if (!document.CanOpen())
                    throw new UnauthorizedAccessException("The document needs a password.");
            }
            return document;
        }

        public IPXC_Document OpenDocumentFrom(IAFS_Name name, IPXC_DocAuthCallback auth, object progress = null, int flags = 0, int flags2 = 0)
        {
            return OpenDocumentFromFile(((AfsName)name).Path, auth, progress, flags, flags2);
        }

        public void Finalize() { }
    }
}
