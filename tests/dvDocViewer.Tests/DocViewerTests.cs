/*
 * Drives the dvDocViewer control through its public PreviewDocument overloads and checks the
 * result by reading its private controls through reflection. Each test gets a fresh viewer and a
 * temporary folder for the input files, and both are torn down in Dispose. Text, image and PDF
 * files are loaded from disk, and one test loads a document from the CONTAINER table over a SQL
 * connection. The tests check the returned load status, FileID, the rendered text or page images,
 * search-word highlighting, and the events raised by the toolbar buttons.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.XtraBars;
using Xunit;
using Viewer = dvDocViewer.dvDocViewer;

public class DocViewerTests : IDisposable
{
    /// <summary>
    /// xUnit builds a new class instance for every test, so each test gets its own folder, named
    /// with a GUID in "N" format (32 hex digits, no hyphens), and its own viewer.
    /// </summary>
    readonly string dir = Path.Combine(Path.GetTempPath(), "dvDocViewerTests-" + Guid.NewGuid().ToString("N"));
    readonly Viewer viewer = new Viewer();

    public DocViewerTests() { Directory.CreateDirectory(dir); }

    /// <summary>
    /// The viewer is disposed before the folder is deleted recursively, which removes every file
    /// the test wrote.
    /// </summary>
    public void Dispose()
    {
        viewer.Dispose();
        Directory.Delete(dir, true);
    }

    string Write(string name, byte[] data)
    {
        string path = Path.Combine(dir, name);
        File.WriteAllBytes(path, data);
        return path;
    }

    /// <summary>
    /// Reads a private instance field of the viewer by name. If no field has that name, GetField
    /// returns null and the call throws.
    /// </summary>
    T Part<T>(string name) { return (T)typeof(Viewer).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(viewer); }

    /// <summary>
    /// Returns the image of each PictureBox in the page panel, in control order. Cast throws if the
    /// panel holds any other kind of control.
    /// </summary>
    Image[] PageImages() { return Part<FlowLayoutPanel>("pnlPages").Controls.Cast<PictureBox>().Select(b => b.Image).ToArray(); }

    [Fact]
    public void ATextDocumentIsShownUnderItsId()
    {
        string path = Write("FL000007.txt", System.Text.Encoding.UTF8.GetBytes("first line\nthe invoice total"));
        Assert.Equal(Viewer.DocumentLoadStatus.Success, viewer.PreviewDocument(path, "UR0001"));
        // The expected FileID is the file name without its extension.
        Assert.Equal("FL000007", viewer.FileID);
        Assert.Contains("the invoice total", Part<Control>("richEdit").Text);
    }

    [Fact]
    public void AVaultDocumentIsReadByIdWithItsSearchWordsMarked()
    {
        // The test database that db/setup.sh creates, as the client connects to it.
        string connection = "Data Source=localhost;Initial Catalog=DVSBTEST;User ID=DVSBSA;Password=" + (Environment.GetEnvironmentVariable("DB_PASSWORD") ?? "masterkey");
        using (var db = new DBOperation.clsSQLDBOperation(connection))
        {
            // Removing any leftover row first keeps the insert from meeting an existing FILEID on
            // a rerun.
            db.cmdExecuteNonQuery("DELETE FROM CONTAINER WHERE FILEID = 'FL990001'");
            using (var insert = new SqlServerStandIn.SqlCommand("INSERT INTO CONTAINER (FILEID, FILENAME, DOCUMENT) VALUES ('FL990001', 'notes.txt', @DOC)", db.sqlcon))
            {
                insert.Parameters.AddWithValue("@DOC", System.Text.Encoding.UTF8.GetBytes("total of the invoice: 12"));
                insert.ExecuteNonQuery();
            }
        }
        viewer.ConnectionString = connection;
        viewer.DocumentLoadType = DVCommon.ModMain.DocLoadType.Connection;
        // Only the search word "invoice" should come out red, and "total" should keep the box's
        // normal ForeColor. An id with no row in the table gives NoPreview.
        Assert.Equal(Viewer.DocumentLoadStatus.Success, viewer.PreviewDocument("FL990001", "notes.txt", "invoice", "UR0001"));
        var text = Part<RichTextBox>("richEdit");
        text.Select(text.Text.IndexOf("invoice"), 7);
        Assert.Equal(Color.Red.ToArgb(), text.SelectionColor.ToArgb());
        text.Select(text.Text.IndexOf("total"), 5);
        Assert.Equal(text.ForeColor.ToArgb(), text.SelectionColor.ToArgb());
        Assert.Equal(Viewer.DocumentLoadStatus.NoPreview, viewer.PreviewDocument("FL990002", "gone.txt", null, "UR0001"));
    }

    [Fact]
    public void AnImageDocumentIsShownAsAPage()
    {
        byte[] png;
        using (var bitmap = new Bitmap(40, 30))
        using (var stream = new MemoryStream())
        {
            bitmap.Save(stream, System.Drawing.Imaging.ImageFormat.Png);
            png = stream.ToArray();
        }
        // The 40×30 PNG should produce exactly one page of the same size, and ReleaseGDPImage
        // should clear it.
        Assert.Equal(Viewer.DocumentLoadStatus.Success, viewer.PreviewDocument(Write("FL000008.png", png), "UR0001"));
        Assert.Equal(new Size(40, 30), Assert.Single(PageImages()).Size);
        viewer.ReleaseGDPImage();
        Assert.Empty(PageImages());
    }

    /// <summary>
    /// Builds a two-page PDF, with a user password when one is given. Passing false to Save leaves
    /// the MemoryStream open, so ToArray still works afterwards.
    /// </summary>
    static byte[] Pdf(string password)
    {
        var pdf = new PdfSharp.Pdf.PdfDocument();
        pdf.AddPage();
        pdf.AddPage();
        if (password != null)
            pdf.SecuritySettings.UserPassword = password;
        var stream = new MemoryStream();
        pdf.Save(stream, false);
        return stream.ToArray();
    }

    [Fact]
    public void PdfPagesAreRenderedAndAPasswordIsReported()
    {
        Assert.Equal(Viewer.DocumentLoadStatus.Success, viewer.PreviewDocument(Write("FL000009.pdf", Pdf(null)), "UR0001"));
        Assert.Equal(2, PageImages().Length);

        // Loading the protected file replaces the two pages from the first load. Both the return
        // value and LoadStatus report the password, and no pages remain.
        Assert.Equal(Viewer.DocumentLoadStatus.PasswordProtectred, viewer.PreviewDocument(Write("FL000010.pdf", Pdf("secret")), "UR0001"));
        Assert.Equal(Viewer.DocumentLoadStatus.PasswordProtectred, viewer.LoadStatus);
        Assert.Empty(PageImages());
    }

    [Fact]
    public void UnknownOrMissingFilesHaveNoPreview()
    {
        // An unknown extension and a missing path both give NoPreview and leave FileID null.
        Assert.Equal(Viewer.DocumentLoadStatus.NoPreview, viewer.PreviewDocument(Write("FL000011.xyz", new byte[] { 1 }), "UR0001"));
        Assert.Equal(Viewer.DocumentLoadStatus.NoPreview, viewer.PreviewDocument(Path.Combine(dir, "gone.txt"), "UR0001"));
        Assert.Null(viewer.FileID);
    }

    [Fact]
    public void ToolbarCommandsRaiseTheClientsEvents()
    {
        string path = Write("FL000012.txt", new byte[] { 65, 66 });
        viewer.PreviewDocument(path, "UR0001");
        Viewer.EmailAsAttachArg mail = null;
        Viewer.SaveToDVArg save = null;
        bool closed = false;
        viewer.AttachAsEmailEventChanged += e => mail = e;
        viewer.SaveToDvEventChanged += e => save = e;
        viewer.ControlClosed += () => closed = true;

        // The email event carries the file name and its bytes in a MemoryStream. The save event
        // carries only the path, with null content.
        Part<BarItem>("btnEmail").PerformClick();
        Part<BarItem>("btnSaveToDv").PerformClick();
        Assert.Equal("FL000012.txt", mail.FileName);
        Assert.Equal(new byte[] { 65, 66 }, ((MemoryStream)mail.FileContent).ToArray());
        Assert.Equal(path, save.FilePath);
        Assert.Null(save.FileContent);

        // Close raises ControlClosed and resets FileID and LoadStatus.
        Part<BarItem>("btnClose").PerformClick();
        Assert.True(closed);
        Assert.Null(viewer.FileID);
        Assert.Equal(Viewer.DocumentLoadStatus.NoPreview, viewer.LoadStatus);
    }
}
