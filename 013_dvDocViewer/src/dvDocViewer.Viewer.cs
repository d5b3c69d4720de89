using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DVCommon;
using DVCommon.Events;
using Docnet.Core;
using Docnet.Core.Exceptions;
using Docnet.Core.Models;

namespace dvDocViewer
{
    /// <summary>
    /// Shows one document: text and rich text in a read-only rich edit control, images and PDF
    /// pages as page images. The toolbar prints, exports, mails, saves to the vault, asks for
    /// check-out or full screen, and closes; the client does the rest through the events.
    /// </summary>
    public partial class dvDocViewer
    {
        /// <summary>PDFium's error code for a document that needs a password.</summary>
        private const uint FPDF_ERR_PASSWORD = 4;

        public event DocumentCheckoutEventHandler DocumentCheckout;
        public event ShowFullScreenEventHandler ShowFullScreen;
        public event AuditEventChangedEventHandler AuditEventChanged;
        public event AttachAsEmailEventChangedEventHandler AttachAsEmailEventChanged;
        public event SaveToDvEventChangedEventHandler SaveToDvEventChanged;
        public event ControlClosedEventHandler ControlClosed;

        private readonly List<Image> pages = new List<Image>();
        private string caption = "";
        private bool showCaption = true;
        private bool disableCheckOut;
        private bool hidePrint;
        private bool hideExportAs;
        private double scaleFactor = 1.0;
        private byte[] content;
        private string fileName;
        private string filePath;
        private string userId;

        public dvDocViewer()
        {
            InitializeComponent();
            SetNoPreview(false);
        }

        [DefaultValue("")]
        public string Caption
        {
            get { return caption; }
            set
            {
                caption = value ?? "";
                lblCaption.Text = caption;
            }
        }

        [DefaultValue(true)]
        public bool ShowCaption
        {
            get { return showCaption; }
            set
            {
                showCaption = value;
                lblCaption.Visible = value;
            }
        }

        /// <summary>The database a document previewed by id is read from.</summary>
        public string ConnectionString { get; set; }

        /// <summary>Where the host says documents come from; a document previewed by id is read
        /// from the database of ConnectionString whatever the kind.</summary>
        public ModMain.DocLoadType DocumentLoadType { get; set; }

        /// <summary>The id of the document shown; null when nothing is shown.</summary>
        public string FileID { get; set; }

        /// <summary>The client's look and feel, kept for the viewer's controls.</summary>
        public DevExpress.LookAndFeel.UserLookAndFeel LookandFeel { get; set; }

        /// <summary>Hides the check-out command (e.g. in a preview window).</summary>
        public bool DisableCheckOut
        {
            get { return disableCheckOut; }
            set
            {
                disableCheckOut = value;
                UpdateCommands();
            }
        }

        /// <summary>Hides the print command.</summary>
        public bool DisablePrint
        {
            get { return hidePrint; }
            set
            {
                hidePrint = value;
                UpdateCommands();
            }
        }

        /// <summary>Hides the export (save as) command.</summary>
        public bool DisableExportAs
        {
            get { return hideExportAs; }
            set
            {
                hideExportAs = value;
                UpdateCommands();
            }
        }

        /// <summary>The client's display scale: the caption and message fonts are 10 pt times it.</summary>
        public double ScaleFactor
        {
            get { return scaleFactor; }
            set
            {
                scaleFactor = value > 0 ? value : 1.0;
                float size = (float)(10 * scaleFactor);
                lblCaption.Font = new Font(Font.FontFamily, size, FontStyle.Bold);
                lblNoPreview.Font = new Font(Font.FontFamily, size);
            }
        }

        /// <summary>How the last load ended.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public DocumentLoadStatus LoadStatus { get; private set; }

        /// <summary>Starts the viewer empty, with the caption and commands set from its properties.</summary>
        public void InitiateDocViewer()
        {
            SetNoPreview(false);
            lblCaption.Text = caption;
            lblCaption.Visible = showCaption;
        }

        /// <summary>Previews the vault document fileId, named fileName, highlighting the words of searchText.</summary>
        public DocumentLoadStatus PreviewDocument(string fileId, string fileName, string searchText, string userId)
        {
            this.userId = userId;
            byte[] data = null;
            try
            {
                if (!string.IsNullOrEmpty(fileId))
                    data = ReadDocument(fileId);
            }
            catch (Exception ex)
            {
                ModMain.WriteLogError(ModMain.LogLocation.Client, ex);
            }
            return ShowDocument(data, fileName, null, fileId, searchText);
        }

        /// <summary>Previews a local file. Its id is its name without extension, as the client names the files it fetches.</summary>
        public DocumentLoadStatus PreviewDocument(string filePath, string userId)
        {
            this.userId = userId;
            byte[] data = null;
            if (!string.IsNullOrEmpty(filePath) && File.Exists(filePath))
                data = File.ReadAllBytes(filePath);
            return ShowDocument(data, Path.GetFileName(filePath), filePath, Path.GetFileNameWithoutExtension(filePath), null);
        }

        /// <summary>Shows no document: a password message when passwordProtected, else "no preview".</summary>
        public void SetNoPreview(bool passwordProtected)
        {
            ClearDocument();
            FileID = null;
            ShowMessage(passwordProtected ? DocumentLoadStatus.PasswordProtectred : DocumentLoadStatus.NoPreview);
        }

        /// <summary>Frees the page images shown (the file they came from is not held open).</summary>
        public void ReleaseGDPImage()
        {
            while (pnlPages.Controls.Count > 0)
                pnlPages.Controls[0].Dispose();
            foreach (Image page in pages)
                page.Dispose();
            pages.Clear();
        }

        private DocumentLoadStatus ShowDocument(byte[] data, string name, string path, string id, string searchText)
        {
            ClearDocument();
            if (data == null)
            {
                FileID = null;
                return ShowMessage(DocumentLoadStatus.NoPreview);
            }
            content = data;
            fileName = name;
            filePath = path;
            FileID = id;
            string extension = Path.GetExtension(name ?? "").ToUpperInvariant();
            try
            {
                switch (ModMain.CanOpenbyDevExpress(extension))
                {
                    case ModMain.ViewerType.Office:
                        if (!LoadText(data, extension))
                            return ShowMessage(DocumentLoadStatus.NoPreview);
                        // Shown first: a rich text box made visible the first time gives up the marks set before.
                        ShowView(richEdit);
                        HighlightSearchText(searchText);
                        break;
                    case ModMain.ViewerType.OtherImages:
                        LoadImagePages(data);
                        ShowView(pnlPages);
                        break;
                    case ModMain.ViewerType.PDFViewer:
                        LoadPdfPages(data, searchText);
                        ShowView(pnlPages);
                        break;
                    default:
                        return ShowMessage(DocumentLoadStatus.NoPreview);
                }
            }
            catch (DocnetLoadDocumentException ex) when (ex.ErrorCode == FPDF_ERR_PASSWORD)
            {
                ReleaseGDPImage();
                return ShowMessage(DocumentLoadStatus.PasswordProtectred);
            }
            catch (Exception ex)
            {
                ModMain.WriteLogError(ModMain.LogLocation.Client, ex);
                ReleaseGDPImage();
                return ShowMessage(DocumentLoadStatus.NoPreview);
            }
            LoadStatus = DocumentLoadStatus.Success;
            UpdateCommands();
            return LoadStatus;
        }

        /// <summary>
        /// Puts a text, RTF or HTML document into the rich edit control. The word-processor files
        /// (.doc, .docx, .odt, .epub, .mht) have no engine here to lay them out: false.
        /// </summary>
        private bool LoadText(byte[] data, string extension)
        {
            switch (extension)
            {
                case ".RTF":
                    using (var stream = new MemoryStream(data))
                        richEdit.LoadFile(stream, RichTextBoxStreamType.RichText);
                    return true;
                case ".HTML": case ".HTM":
                    richEdit.HtmlText = Decode(data);
                    return true;
                case ".TXT": case ".LOG": case ".INI": case ".SQL": case ".CONFIG": case ".XML":
                    richEdit.Text = Decode(data);
                    return true;
            }
            return false;
        }

        /// <summary>The text of a file: by its byte order mark, else UTF-8.</summary>
        private static string Decode(byte[] data)
        {
            using (var reader = new StreamReader(new MemoryStream(data), System.Text.Encoding.UTF8, true))
                return reader.ReadToEnd();
        }

        /// <summary>The vault document's content, read through the database class the client uses.</summary>
        private byte[] ReadDocument(string fileId)
        {
            if (string.IsNullOrEmpty(ConnectionString))
                return null;
            using (var db = new DBOperation.clsSQLDBOperation(ConnectionString))
            using (var command = new SqlServerStandIn.SqlCommand("SELECT DOCUMENT FROM CONTAINER WHERE FILEID = @FILEID", db.sqlcon))
            {
                command.Parameters.AddWithValue("@FILEID", fileId);
                return command.ExecuteScalar() as byte[];
            }
        }

        /// <summary>One page per image frame (a multi-page TIFF gives several).</summary>
        private void LoadImagePages(byte[] data)
        {
            using (var stream = new MemoryStream(data))
            using (var image = Image.FromStream(stream))
            {
                int count = 1;
                try { count = image.GetFrameCount(FrameDimension.Page); }
                catch (Exception) { }
                for (int i = 0; i < count; i++)
                {
                    if (count > 1)
                        image.SelectActiveFrame(FrameDimension.Page, i);
                    AddPage(new Bitmap(image));
                }
            }
        }

        /// <summary>Each PDF page rendered by PDFium at 72 dpi, on white, the words of searchText marked.</summary>
        private void LoadPdfPages(byte[] data, string searchText)
        {
            using (var reader = DocLib.Instance.GetDocReader(data, new PageDimensions(1.0)))
            {
                for (int i = 0; i < reader.GetPageCount(); i++)
                {
                    using (var pageReader = reader.GetPageReader(i))
                    {
                        int width = pageReader.GetPageWidth(), height = pageReader.GetPageHeight();
                        byte[] bgra = pageReader.GetImage();
                        using (var rendered = new Bitmap(width, height, PixelFormat.Format32bppArgb))
                        {
                            BitmapData bits = rendered.LockBits(new Rectangle(0, 0, width, height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
                            for (int row = 0; row < height; row++)
                                Marshal.Copy(bgra, row * width * 4, bits.Scan0 + row * bits.Stride, width * 4);
                            rendered.UnlockBits(bits);
                            var page = new Bitmap(width, height, PixelFormat.Format32bppArgb);
                            using (Graphics g = Graphics.FromImage(page))
                            {
                                g.Clear(Color.White);
                                g.DrawImage(rendered, 0, 0, width, height);
                                MarkSearchText(g, pageReader, searchText);
                            }
                            AddPage(page);
                        }
                    }
                }
            }
        }

        /// <summary>Marks every occurrence of each word of the search text on the page, over the boxes PDFium gives its characters.</summary>
        private static void MarkSearchText(Graphics g, Docnet.Core.Readers.IPageReader pageReader, string searchText)
        {
            if (string.IsNullOrEmpty(searchText))
                return;
            var chars = new List<Character>(pageReader.GetCharacters());
            string text = new string(chars.ConvertAll(c => c.Char).ToArray());
            using (var brush = new SolidBrush(Color.FromArgb(128, Color.Yellow)))
                foreach (string word in searchText.Split(new[] { ' ', '\t', '"' }, StringSplitOptions.RemoveEmptyEntries))
                    for (int found = text.IndexOf(word, StringComparison.OrdinalIgnoreCase); found >= 0; found = text.IndexOf(word, found + word.Length, StringComparison.OrdinalIgnoreCase))
                        for (int i = found; i < found + word.Length; i++)
                            g.FillRectangle(brush, Rectangle.FromLTRB(chars[i].Box.Left, chars[i].Box.Top, chars[i].Box.Right, chars[i].Box.Bottom));
        }

        private void AddPage(Image page)
        {
            pages.Add(page);
            pnlPages.Controls.Add(new PictureBox { Image = page, SizeMode = PictureBoxSizeMode.AutoSize, Margin = new Padding(8) });
        }

        /// <summary>Marks every occurrence of each word of the search text.</summary>
        private void HighlightSearchText(string searchText)
        {
            if (string.IsNullOrEmpty(searchText))
                return;
            foreach (string word in searchText.Split(new[] { ' ', '\t', '"' }, StringSplitOptions.RemoveEmptyEntries))
            {
                int start = 0;
                while (start < richEdit.TextLength)
                {
                    int found = richEdit.Find(word, start, RichTextBoxFinds.None);
                    if (found < 0)
                        break;
                    // Mono's rich text box neither selects what Find finds nor draws a background colour per range
                    // (and lays a bold run out over its neighbours): the word is selected and marked by its colour.
                    richEdit.Select(found, word.Length);
                    richEdit.SelectionColor = Color.Red;
                    start = found + word.Length;
                }
            }
            richEdit.Select(0, 0);
        }

        private void ClearDocument()
        {
            ReleaseGDPImage();
            richEdit.Clear();
            content = null;
            fileName = null;
            filePath = null;
        }

        private DocumentLoadStatus ShowMessage(DocumentLoadStatus status)
        {
            lblNoPreview.Text = status == DocumentLoadStatus.PasswordProtectred
                ? "This document is password protected."
                : "No preview available.";
            ShowView(lblNoPreview);
            LoadStatus = status;
            UpdateCommands();
            return status;
        }

        private void ShowView(Control view)
        {
            foreach (Control c in pnlView.Controls)
                c.Visible = c == view;
        }

        private void UpdateCommands()
        {
            bool shown = content != null;
            btnPrint.Enabled = shown && LoadStatus == DocumentLoadStatus.Success;
            btnExportAs.Enabled = shown;
            btnEmail.Enabled = shown;
            btnSaveToDv.Enabled = shown;
            btnCheckOut.Visibility = disableCheckOut || filePath != null ? BarItemVisibility.Never : BarItemVisibility.Always;
            btnCheckOut.Enabled = shown;
            btnPrint.Visibility = hidePrint ? BarItemVisibility.Never : BarItemVisibility.Always;
            btnExportAs.Visibility = hideExportAs ? BarItemVisibility.Never : BarItemVisibility.Always;
        }

        private void RaiseAudit(AuditEvent type, string exportLocation)
        {
            AuditEventChanged?.Invoke(new AuditEventArg { AuditType = type, FileId = FileID, ExportLocation = exportLocation });
        }

        private void btnPrint_ItemClick(object sender, ItemClickEventArgs e)
        {
            using (var document = new PrintDocument())
            using (var dialog = new PrintDialog { Document = document, UseEXDialog = true })
            {
                if (dialog.ShowDialog(this) != DialogResult.OK)
                    return;
                document.DocumentName = fileName;
                int next = 0;
                string rest = richEdit.Text;
                document.PrintPage += (s, args) =>
                {
                    if (pages.Count > 0)
                    {
                        Image page = pages[next++];
                        Rectangle area = args.MarginBounds;
                        float zoom = Math.Min((float)area.Width / page.Width, (float)area.Height / page.Height);
                        args.Graphics.DrawImage(page, area.X, area.Y, page.Width * zoom, page.Height * zoom);
                        args.HasMorePages = next < pages.Count;
                    }
                    else
                    {
                        int chars, lines;
                        args.Graphics.MeasureString(rest, richEdit.Font, args.MarginBounds.Size, StringFormat.GenericTypographic, out chars, out lines);
                        args.Graphics.DrawString(rest.Substring(0, chars), richEdit.Font, Brushes.Black, args.MarginBounds, StringFormat.GenericTypographic);
                        rest = rest.Substring(chars);
                        args.HasMorePages = chars > 0 && rest.Length > 0;
                    }
                };
                document.Print();
            }
            RaiseAudit(AuditEvent.PrintEvent, null);
        }

        private void btnExportAs_ItemClick(object sender, ItemClickEventArgs e)
        {
            using (var dialog = new SaveFileDialog { FileName = fileName, Filter = "*" + Path.GetExtension(fileName) + "|*" + Path.GetExtension(fileName) })
            {
                if (dialog.ShowDialog(this) != DialogResult.OK)
                    return;
                File.WriteAllBytes(dialog.FileName, content);
                RaiseAudit(AuditEvent.ExportAs, dialog.FileName);
            }
        }

        private void btnEmail_ItemClick(object sender, ItemClickEventArgs e)
        {
            AttachAsEmailEventChanged?.Invoke(new EmailAsAttachArg { FileName = fileName, FileContent = new MemoryStream(content, false) });
        }

        private void btnSaveToDv_ItemClick(object sender, ItemClickEventArgs e)
        {
            var arg = new SaveToDVArg { FileName = fileName, FilePath = filePath };
            if (filePath == null)
                arg.FileContent = new MemoryStream(content, false);
            SaveToDvEventChanged?.Invoke(arg);
        }

        private void btnCheckOut_ItemClick(object sender, ItemClickEventArgs e)
        {
            DocumentCheckout?.Invoke(new DocumentCheckoutArg());
        }

        private void btnFullScreen_ItemClick(object sender, ItemClickEventArgs e)
        {
            ShowFullScreen?.Invoke(new DocumentCheckoutArg());
        }

        private void btnClose_ItemClick(object sender, ItemClickEventArgs e)
        {
            SetNoPreview(false);
            ControlClosed?.Invoke();
        }
    }
}
