// Stand-in for GdPicture's GdPicture.GdPictureImaging: images kept by id (GdPictureStandIn.ImageStore),
// edited with System.Drawing, TIFF through LibTiff.NET, PDF through PDFsharp, 1D barcodes through ZXing.Net,
// page templates (ADR, each object its own) compared by their grey-level outline, and TWAIN acquisition from the folder scanner
// (GdPictureStandIn.TwainFolderSource). OCR hands on to the tesseract program where one is installed.
// Licence-key calls are accepted and do nothing.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using GdPictureStandIn;

namespace GdPicture
{
    public class GdPictureImaging : IDisposable
    {
        private static readonly TwainFolderSource twain = new TwainFolderSource();
        private readonly Dictionary<int, float[]> templates = new Dictionary<int, float[]>();
        private int nextTemplate = 1;

        private GdPictureStatus status = GdPictureStatus.OK;
        private Rectangle? roi;
        private readonly List<ZXing.Result> barcodes = new List<ZXing.Result>();
        private double adrConfidence;
        private bool multiPageForWrite;

        // ---- status, licence ----

        public GdPictureStatus GetStat() { return status; }

        public void SetLicenseNumber(string key) { }
        public void SetLicenseNumberUpgrade(string oldKey, string newKey) { }
        public void SetLicenseNumber1DBarcodeRecognition(string key) { }
        public void SetLicenseNumberOCRTesseract(string key) { }

        public void Dispose() { }

        private GdPictureStatus Do(Action action)
        {
            try
            {
                action();
                status = GdPictureStatus.OK;
            }
            catch (FileNotFoundException) { status = GdPictureStatus.FileNotFound; }
            catch (DirectoryNotFoundException) { status = GdPictureStatus.FileNotFound; }
            catch (ArgumentException) { status = GdPictureStatus.InvalidParameter; }
            catch (Exception) { status = GdPictureStatus.GenericError; }
            return status;
        }

        private GdImage Image(int id)
        {
            GdImage image = ImageStore.Get(id);
            if (image == null)
                throw new ArgumentException("No image with id " + id + ".");
            return image;
        }

        private GdPictureStatus Edit(int id, Func<Bitmap, Bitmap> edit)
        {
            return Do(() =>
            {
                GdImage image = Image(id);
                Bitmap old = image.Current;
                image.Current = edit(old);
                if (!ReferenceEquals(old, image.Current))
                    old.Dispose();
            });
        }

        // ---- creating and releasing images ----

        public int CreateGdPictureImageFromFile(string path)
        {
            int id = 0;
            Do(() => id = ImageStore.Add(ImageStore.Load(path)));
            return id;
        }

        public int CreateGdPictureImageFromStream(Stream stream)
        {
            int id = 0;
            Do(() =>
            {
                var copy = new MemoryStream();
                stream.CopyTo(copy);
                id = ImageStore.Add(ImageStore.Load(copy.ToArray()));
            });
            return id;
        }

        public int CreateClonedGdPictureImage(int id)
        {
            int clone = 0;
            Do(() =>
            {
                GdImage image = Image(id), copy = new GdImage { Format = image.Format, TiffCompression = image.TiffCompression, SourcePath = image.SourcePath, CurrentPage = image.CurrentPage };
                foreach (Bitmap page in image.Pages)
                    copy.Pages.Add((Bitmap)page.Clone());
                clone = ImageStore.Add(copy);
            });
            return clone;
        }

        public int CreateThumbnailHQ(int id, int width, int height, Color backColor)
        {
            int thumb = 0;
            Do(() => thumb = ImageStore.Add(ImageOps.Thumbnail(Image(id).Current, width, height, backColor)));
            return thumb;
        }

        public GdPictureStatus ReleaseGdPictureImage(int id)
        {
            status = ImageStore.Release(id) ? GdPictureStatus.OK : GdPictureStatus.InvalidParameter;
            return status;
        }

        public Bitmap GetBitmapFromGdPictureImage(int id)
        {
            Bitmap bitmap = null;
            Do(() => bitmap = new Bitmap(Image(id).Current));
            return bitmap;
        }

        // ---- information ----

        public int GetWidth(int id) { GdImage i = ImageStore.Get(id); return i == null ? 0 : i.Current.Width; }
        public int GetHeight(int id) { GdImage i = ImageStore.Get(id); return i == null ? 0 : i.Current.Height; }

        public DocumentFormat GetImageFormat(int id)
        {
            GdImage image = ImageStore.Get(id);
            if (image == null) return DocumentFormat.DocumentFormatUNKNOWN;
            switch (image.Format)
            {
                case "TIFF": return DocumentFormat.DocumentFormatTIFF;
                case "JPEG": return DocumentFormat.DocumentFormatJPEG;
                case "PNG": return DocumentFormat.DocumentFormatPNG;
                case "GIF": return DocumentFormat.DocumentFormatGIF;
                case "PDF": return DocumentFormat.DocumentFormatPDF;
                default: return DocumentFormat.DocumentFormatBMP;
            }
        }

        public ImageColorSpace GetImageColorSpace(int id)
        {
            Bitmap page = Image(id).Current;
            if (Pixels.IsBitonal(page)) return ImageColorSpace.ImageColorSpaceBITONAL;
            return Pixels.IsGray(page) ? ImageColorSpace.ImageColorSpaceGRAY : ImageColorSpace.ImageColorSpaceRGB;
        }

        public bool IsBitonal(int id) { GdImage i = ImageStore.Get(id); return i != null && Pixels.IsBitonal(i.Current); }

        public bool IsBlank(int id) { return IsBlank(id, 99.5f); }

        public bool IsBlank(int id, float confidence)
        {
            GdImage i = ImageStore.Get(id);
            return i != null && ImageOps.IsBlank(Region(i.Current), confidence);
        }

        public TiffCompression GetTiffCompression(int id)
        {
            GdImage i = ImageStore.Get(id);
            return i == null ? TiffCompression.TiffCompressionNONE : (TiffCompression)i.TiffCompression;
        }

        // ---- editing ----

        public GdPictureStatus Rotate(int id, RotateFlipType rotation)
        {
            return Edit(id, page => { page.RotateFlip(rotation); return page; });
        }

        public GdPictureStatus Crop(int id, int left, int top, int width, int height)
        {
            return Edit(id, page => ImageOps.Crop(page, left, top, width, height));
        }

        public GdPictureStatus CropBorders(int id) { return Edit(id, ImageOps.CropBorders); }
        public GdPictureStatus RemoveHolePunch(int id, HolePunchMargins margins) { return Edit(id, page => HolePunch.Remove(page, (int)margins)); }

        public GdPictureStatus AutoDeskew(int id)
        {
            return Edit(id, page =>
            {
                double angle = ImageOps.SkewAngle(page);
                return Math.Abs(angle) < 0.1 ? page : ImageOps.RotateAngle(page, -angle);
            });
        }

        public GdPictureStatus ConvertTo1Bpp(int id) { return Edit(id, page => ImageOps.Threshold(page, 128)); }
        public GdPictureStatus ConvertTo8BppGrayScale(int id) { return Edit(id, ImageOps.Gray); }
        public GdPictureStatus ConvertTo8BppGrayScaleAdv(int id) { return Edit(id, ImageOps.Gray); }
        /// <summary>
        /// Returns the page unchanged, so a 1-bit or 8-bit grey bitmap keeps its pixel format,
        /// unlike GdPicture, which converts the image to 24-bit RGB.
        /// </summary>
        public GdPictureStatus ConvertTo24BppRGB(int id) { return Edit(id, page => page); }
        public GdPictureStatus FxNegative(int id) { return Edit(id, ImageOps.Negative); }
        public GdPictureStatus FxDespeckle(int id) { return Edit(id, ImageOps.Despeckle); }
        public GdPictureStatus FxDilate(int id) { return Edit(id, ImageOps.Dilate); }
        public GdPictureStatus FxErode(int id) { return Edit(id, ImageOps.Erode); }
        public GdPictureStatus SetBrightness(int id, int percent) { return Edit(id, page => ImageOps.Brightness(page, percent)); }
        public GdPictureStatus SetContrast(int id, int percent) { return Edit(id, page => ImageOps.Contrast(page, percent)); }
        public GdPictureStatus SetGammaCorrection(int id, int percent) { return Edit(id, page => ImageOps.Gamma(page, percent)); }
        public GdPictureStatus AdjustRGB(int id, int red, int green, int blue) { return Edit(id, page => ImageOps.AdjustRgb(page, red, green, blue)); }

        public GdPictureStatus DrawFilledRectangle(int id, int left, int top, int width, int height, Color color, bool antiAlias)
        {
            return Edit(id, page =>
            {
                using (Graphics g = Graphics.FromImage(page))
                using (var brush = new SolidBrush(color))
                {
                    g.SmoothingMode = antiAlias ? System.Drawing.Drawing2D.SmoothingMode.AntiAlias : System.Drawing.Drawing2D.SmoothingMode.None;
                    g.FillRectangle(brush, left, top, width, height);
                }
                return page;
            });
        }

        public GdPictureStatus DrawFilledEllipse(int id, int left, int top, int width, int height, Color color, bool antiAlias)
        {
            return Edit(id, page =>
            {
                using (Graphics g = Graphics.FromImage(page))
                using (var brush = new SolidBrush(color))
                {
                    g.SmoothingMode = antiAlias ? System.Drawing.Drawing2D.SmoothingMode.AntiAlias : System.Drawing.Drawing2D.SmoothingMode.None;
                    g.FillEllipse(brush, left, top, width, height);
                }
                return page;
            });
        }

        // ---- region of interest ----

        public void SetROI(int left, int top, int width, int height) { roi = new Rectangle(left, top, width, height); }
        public void ResetROI() { roi = null; }

        private Bitmap Region(Bitmap page)
        {
            if (roi == null)
                return page;
            Rectangle area = Rectangle.Intersect(roi.Value, new Rectangle(0, 0, page.Width, page.Height));
            return area.Width > 0 && area.Height > 0 && area.Size != page.Size ? ImageOps.Crop(page, area.X, area.Y, area.Width, area.Height) : page;
        }

        // ---- saving ----

        private GdPictureStatus SaveAs(int id, string path, ImageFormat format)
        {
            // Written through a managed stream, as every file here is read, so that the path is taken the same way.
            return Do(() => { using (var output = File.Create(path)) Image(id).Current.Save(output, format); });
        }

        public GdPictureStatus SaveAsBMP(int id, string path) { return SaveAs(id, path, ImageFormat.Bmp); }
        public GdPictureStatus SaveAsPNG(int id, string path) { return SaveAs(id, path, ImageFormat.Png); }
        public GdPictureStatus SaveAsGIF(int id, string path) { return SaveAs(id, path, ImageFormat.Gif); }
        public GdPictureStatus SaveAsJPEG(int id, string path) { return SaveAs(id, path, ImageFormat.Jpeg); }

        public GdPictureStatus SaveAsJPEG(int id, string path, int quality)
        {
            return Do(() =>
            {
                ImageCodecInfo codec = ImageCodecInfo.GetImageEncoders().First(c => c.FormatID == ImageFormat.Jpeg.Guid);
                var parameters = new EncoderParameters(1);
                parameters.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.Quality, (long)quality);
                Image(id).Current.Save(path, codec, parameters);
            });
        }

        /// <summary>The selected page as a one-page TIFF file.</summary>
        public GdPictureStatus SaveAsTIFF(int id, string path, TiffCompression compression)
        {
            return Do(() => TiffFile.Write(path, new[] { Image(id).Current }, (int)compression));
        }

        /// <summary>
        /// The pdfA argument is ignored, so the file is a plain PDF whatever it says, unlike
        /// GdPicture, which writes a PDF/A document when it is true.
        /// </summary>
        public GdPictureStatus SaveAsPDF(int id, string path, bool pdfA, string title, string author, string subject, string keywords, string creator)
        {
            return Do(() => File.WriteAllBytes(path, PdfWriter.FromImages(Image(id).Pages, title, author, subject, keywords, creator)));
        }

        public GdPictureStatus SaveAsPDF(int id, Stream stream, bool pdfA, string title, string author, string subject, string keywords, string creator)
        {
            return Do(() =>
            {
                byte[] pdf = PdfWriter.FromImages(Image(id).Pages, title, author, subject, keywords, creator);
                stream.Write(pdf, 0, pdf.Length);
            });
        }

        /// <summary>A PDF with one page per page of the (multi-page TIFF) image.</summary>
        public GdPictureStatus PdfCreateFromMultipageTIFF(int id, string path, bool pdfA, string title, string author, string subject, string keywords, string creator)
        {
            return SaveAsPDF(id, path, pdfA, title, author, subject, keywords, creator);
        }

        // ---- multi-page TIFF ----

        /// <summary>Whether the multi-page TIFF images opened next are edited in memory (kept as the SDK's flag).</summary>
        public GdPictureStatus TiffOpenMultiPageForWrite(bool forWrite)
        {
            multiPageForWrite = forWrite;
            return status = GdPictureStatus.OK;
        }

        public int TiffGetPageCount(int id) { GdImage i = ImageStore.Get(id); return i == null ? 0 : i.Pages.Count; }

        /// <summary>Selects a page (1-based) of a multi-page image.</summary>
        public GdPictureStatus TiffSelectPage(int id, int page)
        {
            return Do(() =>
            {
                GdImage image = Image(id);
                if (page < 1 || page > image.Pages.Count)
                    throw new ArgumentException("No such page.");
                image.CurrentPage = page - 1;
            });
        }

        public int JBIG2GetPageCount(int id) { return TiffGetPageCount(id); }
        public GdPictureStatus JBIG2SelectPage(int id, int page) { return TiffSelectPage(id, page); }

        /// <summary>Starts a multi-page TIFF file at path with the image's page(s); pages added later are written to it.</summary>
        public GdPictureStatus TiffSaveAsMultiPageFile(int id, string path, TiffCompression compression)
        {
            return Do(() =>
            {
                GdImage image = Image(id);
                image.MultiPagePath = path;
                image.TiffCompression = (int)compression;
                image.IsMultiPage = true;
                TiffFile.Write(path, image.Pages, image.TiffCompression);
            });
        }

        /// <summary>Adds the page of another image to a multi-page TIFF file started by TiffSaveAsMultiPageFile.</summary>
        public GdPictureStatus TiffAddToMultiPageFile(int id, int pageImageId)
        {
            return Do(() =>
            {
                GdImage image = Image(id);
                if (image.MultiPagePath == null)
                    throw new ArgumentException("The image is not a multi-page file being written.");
                image.Pages.Add(new Bitmap(Image(pageImageId).Current));
                TiffFile.Write(image.MultiPagePath, image.Pages, image.TiffCompression);
            });
        }

        public GdPictureStatus TiffCloseMultiPageFile(int id)
        {
            return Do(() =>
            {
                GdImage image = Image(id);
                if (image.MultiPagePath != null)
                    TiffFile.Write(image.MultiPagePath, image.Pages, image.TiffCompression);
                image.MultiPagePath = null;
            });
        }

        public int TiffCreateMultiPageFromFile(string path)
        {
            int id = CreateGdPictureImageFromFile(path);
            GdImage image = ImageStore.Get(id);
            if (image != null)
                image.IsMultiPage = true;
            return id;
        }

        public GdPictureStatus TiffAppendPageFromGdPictureImage(int id, int pageImageId)
        {
            return Do(() =>
            {
                GdImage image = Image(id);
                image.Pages.Add(new Bitmap(Image(pageImageId).Current));
                image.IsMultiPage = true;
            });
        }

        public GdPictureStatus TiffSaveMultiPageToFile(int id, string path, TiffCompression compression)
        {
            return Do(() => TiffFile.Write(path, Image(id).Pages, (int)compression));
        }

        /// <summary>One multi-page TIFF holding every page of the given files, in order.</summary>
        public GdPictureStatus TiffMergeFiles(string[] files, string path, TiffCompression compression)
        {
            return Do(() =>
            {
                var pages = new List<Bitmap>();
                try
                {
                    foreach (string file in files)
                        pages.AddRange(ImageStore.Load(file).Pages);
                    TiffFile.Write(path, pages, (int)compression);
                }
                finally
                {
                    foreach (Bitmap page in pages)
                        page.Dispose();
                }
            });
        }

        // ---- 1D barcodes (ZXing.Net) ----

        public GdPictureStatus Barcode1DReaderDoScan(int id)
        {
            barcodes.Clear();
            return Do(() =>
            {
                var reader = new ZXing.BarcodeReader { AutoRotate = true };
                reader.Options.TryHarder = true;
                // Industrial 2 of 5 is not in this list, so Barcode1DReaderIndustrial2of5 is never
                // reported. GdPicture's 1D reader does recognise that symbology.
                reader.Options.PossibleFormats = new List<ZXing.BarcodeFormat> { ZXing.BarcodeFormat.CODE_39, ZXing.BarcodeFormat.CODE_93, ZXing.BarcodeFormat.CODE_128, ZXing.BarcodeFormat.CODABAR, ZXing.BarcodeFormat.EAN_8, ZXing.BarcodeFormat.EAN_13, ZXing.BarcodeFormat.ITF, ZXing.BarcodeFormat.UPC_A, ZXing.BarcodeFormat.UPC_E };
                ZXing.Result[] found = reader.DecodeMultiple(Region(Image(id).Current));
                if (found != null)
                    barcodes.AddRange(found);
            });
        }

        public int Barcode1DReaderGetBarcodeCount() { return barcodes.Count; }

        /// <summary>The symbology of the barcode (1-based index).</summary>
        public Barcode1DReaderType Barcode1DReaderGetBarcodeType(int index)
        {
            if (index < 1 || index > barcodes.Count)
                return Barcode1DReaderType.Barcode1DReaderNone;
            switch (barcodes[index - 1].BarcodeFormat)
            {
                case ZXing.BarcodeFormat.CODE_39: return Barcode1DReaderType.Barcode1DReaderCode39;
                case ZXing.BarcodeFormat.CODE_93: return Barcode1DReaderType.Barcode1DReaderCode93;
                case ZXing.BarcodeFormat.CODE_128: return Barcode1DReaderType.Barcode1DReaderCode128;
                case ZXing.BarcodeFormat.CODABAR: return Barcode1DReaderType.Barcode1DReaderCodabar;
                case ZXing.BarcodeFormat.EAN_8: return Barcode1DReaderType.Barcode1DReaderEAN8;
                case ZXing.BarcodeFormat.EAN_13: return Barcode1DReaderType.Barcode1DReaderEAN13;
                case ZXing.BarcodeFormat.ITF: return Barcode1DReaderType.Barcode1DReaderInterleaved2of5;
                case ZXing.BarcodeFormat.UPC_A: return Barcode1DReaderType.Barcode1DReaderUPCA;
                case ZXing.BarcodeFormat.UPC_E: return Barcode1DReaderType.Barcode1DReaderUPCE;
                default: return Barcode1DReaderType.Barcode1DReaderNone;
            }
        }

        public string Barcode1DReaderGetBarcodeValue(int index)
        {
            return index < 1 || index > barcodes.Count ? "" : barcodes[index - 1].Text;
        }

        public void Barcode1DReaderClear() { barcodes.Clear(); }

        // ---- page templates (ADR) ----

        /// <summary>The page's outline: 16x16 grey levels of the page scaled down.</summary>
        private static float[] Outline(Bitmap page)
        {
            using (var small = new Bitmap(page, 16, 16))
                return Pixels.Read(small).Select(p => Pixels.Luma(p) / 255f).ToArray();
        }

        public int ADRCreateTemplateFromFile(string path)
        {
            int id = 0;
            Do(() =>
            {
                GdImage image = ImageStore.Load(path);
                float[] outline = Outline(image.Pages[0]);
                foreach (Bitmap page in image.Pages)
                    page.Dispose();
                lock (templates)
                {
                    id = nextTemplate++;
                    templates[id] = outline;
                }
            });
            return id;
        }

        public bool ADRDeleteTemplate(int templateId)
        {
            lock (templates)
                return templates.Remove(templateId);
        }

        /// <summary>The template closest to the image; ADRGetLastConfidence tells how close (0-100).</summary>
        public int ADRGetCloserTemplateForGdPictureImage(int id)
        {
            int best = 0;
            adrConfidence = 0;
            Do(() =>
            {
                float[] outline = Outline(Image(id).Current);
                lock (templates)
                    foreach (KeyValuePair<int, float[]> t in templates)
                    {
                        double distance = 0;
                        for (int i = 0; i < outline.Length; i++)
                            distance += Math.Abs(outline[i] - t.Value[i]);
                        double confidence = 100.0 * (1.0 - distance / outline.Length);
                        if (confidence > adrConfidence)
                        {
                            adrConfidence = confidence;
                            best = t.Key;
                        }
                    }
            });
            return best;
        }

        public double ADRGetLastConfidence() { return adrConfidence; }

        // ---- OCR (the tesseract program, where installed) ----

        /// <summary>The text of the image (its region of interest), read by tesseract in the given language.</summary>
        public string OCRTesseractDoOCR(int id, string language, string dictionaryPath)
        {
            string text = "";
            Do(() => text = Tesseract(Region(Image(id).Current), language, dictionaryPath, false));
            if (status != GdPictureStatus.OK)
                status = GdPictureStatus.OCRError;
            return text;
        }

        /// <summary>The rotation that puts the page upright, from tesseract's orientation detection.</summary>
        public RotateFlipType OCRTesseractGetOrientation(int id, string language, string dictionaryPath)
        {
            RotateFlipType rotation = RotateFlipType.RotateNoneFlipNone;
            Do(() =>
            {
                string osd = Tesseract(Image(id).Current, language, dictionaryPath, true);
                string line = osd.Split('\n').FirstOrDefault(l => l.StartsWith("Rotate:"));
                int degrees = line == null ? 0 : int.Parse(line.Substring(7).Trim());
                rotation = degrees == 90 ? RotateFlipType.Rotate90FlipNone : degrees == 180 ? RotateFlipType.Rotate180FlipNone : degrees == 270 ? RotateFlipType.Rotate270FlipNone : RotateFlipType.RotateNoneFlipNone;
            });
            return rotation;
        }

        private static string Tesseract(Bitmap page, string language, string dictionaryPath, bool orientation)
        {
            string input = Path.Combine(Path.GetTempPath(), "gdocr" + Guid.NewGuid().ToString("N") + ".png");
            page.Save(input, ImageFormat.Png);
            try
            {
                string args = "\"" + input + "\" stdout" + (orientation ? " --psm 0" : "") + (string.IsNullOrEmpty(language) ? "" : " -l " + language);
                if (!string.IsNullOrEmpty(dictionaryPath) && Directory.Exists(dictionaryPath) && Directory.GetFiles(dictionaryPath, "*.traineddata").Length > 0)
                    args += " --tessdata-dir \"" + dictionaryPath + "\"";
                var start = new ProcessStartInfo("tesseract", args) { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true, CreateNoWindow = true };
                using (Process process = Process.Start(start))
                {
                    string output = process.StandardOutput.ReadToEnd();
                    string error = process.StandardError.ReadToEnd();
                    process.WaitForExit();
                    if (process.ExitCode != 0)
                        throw new InvalidOperationException(error);
                    return orientation ? error + output : output;
                }
            }
            finally
            {
                File.Delete(input);
            }
        }

        // ---- TWAIN (the folder scanner) ----

        public bool TwainSelectSource(IntPtr owner) { return Directory.Exists(TwainFolderSource.Folder); }
        public string TwainGetDefaultSourceName(IntPtr owner) { return TwainFolderSource.SourceName; }
        public bool TwainOpenDefaultSource(IntPtr owner) { return TwainOpenSource(owner, ""); }

        public bool TwainOpenSource(IntPtr owner, string sourceName)
        {
            bool opened = twain.Open(sourceName);
            status = opened ? GdPictureStatus.OK : GdPictureStatus.TwainError;
            return opened;
        }

        public int TwainAcquireToGdPictureImage(IntPtr owner)
        {
            int id = 0;
            Do(() =>
            {
                Bitmap page = twain.Acquire();
                if (page == null)
                    throw new InvalidOperationException("No page in the feeder.");
                id = ImageStore.Add(page);
            });
            if (status != GdPictureStatus.OK)
                status = GdPictureStatus.TwainError;
            return id;
        }

        public TwainStatus TwainGetState() { return (TwainStatus)twain.State; }
        /// <summary>
        /// Always true here, whatever the source, unlike GdPicture, which asks the opened scanner
        /// whether it has a feeder.
        /// </summary>
        public bool TwainHasFeeder() { return true; }
        /// <summary>
        /// True as soon as the source is open, even when the folder holds no page files. GdPicture
        /// instead asks the scanner whether paper is in the feeder.
        /// </summary>
        public bool TwainIsFeederLoaded() { return twain.State >= TwainFolderSource.SourceOpen; }

        public bool TwainCloseSource()
        {
            twain.Close();
            return true;
        }

        public bool TwainCloseSourceManager(IntPtr owner)
        {
            twain.Close();
            twain.State = TwainFolderSource.ManagerLoaded;
            return true;
        }

        public void TwainLogStart(string path) { twain.LogPath = path; twain.Log("log started"); }
        public void TwainLogStop() { twain.Log("log stopped"); twain.LogPath = null; }

        public void TwainSetApplicationInfo(int majorVersion, int minorVersion, TwainLanguage language, TwainCountry country, string versionInfo, string manufacturer, string productFamily, string productName)
        {
            twain.Log("application " + productName + " " + versionInfo);
        }

        // Capabilities the folder source takes note of: pixel type, resolution and multi-page transfer
        // change what it hands back; the others are a real scanner's mechanics and are accepted as set.
        public bool TwainSetPixelType(TwainPixelType pixelType) { twain.PixelType = (int)pixelType; return true; }
        /// <summary>
        /// The value is stored but Acquire never reads it, so pages come at their files' own size
        /// and resolution. With GdPicture the scanner scans at the dpi set here.
        /// </summary>
        public bool TwainSetResolution(int dpi) { twain.Resolution = dpi; return true; }
        public bool TwainSetMultiTransfer(bool multi) { twain.MultiTransfer = multi; return true; }
        public bool TwainSelectFeeder(bool feeder) { twain.Feeder = feeder; return true; }
        public bool TwainSetAutoFeed(bool on) { return true; }
        public bool TwainSetAutoScan(bool on) { return true; }
        public bool TwainSetAutoSize(bool on) { return true; }
        public bool TwainSetAutomaticDeskew(bool on) { return true; }
        public bool TwainSetAutoBrightness(bool on) { return true; }
        public bool TwainSetHideUI(bool hide) { return true; }
        public bool TwainSetIndicators(bool show) { return true; }
        public bool TwainEnableDuplex(bool duplex) { return true; }
        public bool TwainSetBrightness(double value) { return true; }
        public bool TwainSetContrast(double value) { return true; }
        public bool TwainSetThreshold(double value) { return true; }
        public bool TwainSetPaperSize(TwainPaperSize size) { return true; }
        public bool TwainSetCompression(TwainCompression compression) { return true; }
        public bool TwainSetImageFileFormat(TwainImageFileFormats format) { return true; }
    }
}
