// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.BarCode.QRCodeGenerator.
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

namespace DevExpress.XtraPrinting.BarCode
{
    /// <summary>The QR code symbology of a bar code control; draws the code with QRCoder.</summary>
    public class QRCodeGenerator
    {
        public QRCodeCompactionMode CompactionMode { get; set; } = QRCodeCompactionMode.AlphaNumeric;
        public QRCodeVersion Version { get; set; } = QRCodeVersion.AutoVersion;

        /// <summary>The code for the text, each module <paramref name="moduleSize"/> pixels wide (for the bar code
        /// control that draws it). A version too small for the text grows to the smallest that holds it.</summary>
        internal Bitmap CreateImage(string text, int moduleSize)
        {
            using (var generator = new QRCoder.QRCodeGenerator())
            {
                int version = Version == QRCodeVersion.AutoVersion ? -1 : (int)Version;
                QRCoder.QRCodeData data;
                try
                {
                    data = generator.CreateQrCode(text ?? "", QRCoder.QRCodeGenerator.ECCLevel.M, CompactionMode == QRCodeCompactionMode.Byte, false, QRCoder.QRCodeGenerator.EciMode.Default, version);
                }
                catch (QRCoder.Exceptions.DataTooLongException)
                {
                    data = generator.CreateQrCode(text ?? "", QRCoder.QRCodeGenerator.ECCLevel.M, CompactionMode == QRCodeCompactionMode.Byte);
                }
                using (data)
                {
                    byte[] png = new QRCoder.PngByteQRCode(data).GetGraphic(Math.Max(1, moduleSize));
                    using (var ms = new MemoryStream(png))
                        return new Bitmap(Image.FromStream(ms));
                }
            }
        }
    }
}
