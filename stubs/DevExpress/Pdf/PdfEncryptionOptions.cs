// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfEncryptionOptions.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace DevExpress.Pdf
{
    /// <summary>Passwords, permissions and cipher of a protected PDF.</summary>
    public class PdfEncryptionOptions
    {
        public string OwnerPasswordString { get; set; } = "";
        public string UserPasswordString { get; set; } = "";
        public PdfDocumentModificationPermissions ModificationPermissions { get; set; } = PdfDocumentModificationPermissions.Allowed;
        public PdfDocumentPrintingPermissions PrintingPermissions { get; set; } = PdfDocumentPrintingPermissions.Allowed;
        public PdfEncryptionAlgorithm Algorithm { get; set; } = PdfEncryptionAlgorithm.AES128;
    }
}
