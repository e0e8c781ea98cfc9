Imports System.IO
Imports virus_image_download

''' <summary>
''' Drives the page features the way a user would: each test loads the temp site's index.html
''' through Form1's address box and Go button, then reaches Form2 or get_img_url by clicking the
''' same labels and buttons, and checks the listed addresses, pictures, written files or message box
''' captions. All tests share the default form instances and the one temp folder from Helpers, so a
''' loaded page or Form2's picture list can carry over from one test to the next.
''' </summary>
Public Class PageTests
    <Fact>
    Public Sub GoLoadsTheTypedAddressOrReportsItCannot()
        LoadPage()
        Assert.Equal(Address("index.html"), Forms.Form1.WebBrowser1.Document.Url.AbsoluteUri)
        Forms.Form1.GhostTextBox1.Text = Address("nothing-here.html")
        ' The file doesn't exist, so Go is expected to show a box captioned "Navigation Error".
        Assert.Equal("Navigation Error", MessageCaption(Sub() Raise(Forms.Form1.GhostButton1, "OnClick", EventArgs.Empty)))
    End Sub

    <Fact>
    Public Sub ShowPageSourceWritesViewsource()
        LoadPage()
        ' viewsource.txt is expected relative to the current directory, so that directory is moved
        ' to Site before Label1 is clicked.
        Directory.SetCurrentDirectory(Site)
        Raise(Forms.Form1.Label1, "OnClick", EventArgs.Empty)
        Assert.Equal(PageSource, File.ReadAllText(Path.Combine(Site, "viewsource.txt")))
    End Sub

    ''' <summary>
    ''' List Images, as Form1's "List images" opens Form2; leaves Form2 showing the pictures.
    ''' </summary>
    Private Function ListImages() As Control.ControlCollection
        LoadPage()
        Raise(Forms.Form1.Label2, "OnClick", EventArgs.Empty)
        Forms.Form2.btnListImages.PerformClick()
        Return Forms.Form2.flpPictures.Controls
    End Function

    <Fact>
    Public Sub ListImagesShowsOnePicturePerImgAndAClickRemovesIt()
        ' Assigning Nothing to a default form instance disposes it, and the next use of
        ' Forms.Form1 builds a new one.
        Forms.Form1 = Nothing ' a new main window, with no page loaded yet
        Raise(Forms.Form1.Label2, "OnClick", EventArgs.Empty)
        ' With no page loaded, List Images is expected to leave its caption as "List Images".
        Forms.Form2.btnListImages.PerformClick()
        Assert.Equal("List Images", Forms.Form2.btnListImages.Text)

        Dim pictures = ListImages().Cast(Of PictureBox)().ToList()
        ' Order follows the img tags; b.gif keeps its "?format=300w" query, and the script's .jpg
        ' is absent because only img elements become pictures.
        Dim expected As String() = {Address("a.png"), Address("b.gif?format=300w"), Address("missing.png")}
        Assert.Equal(expected, pictures.Select(Function(p) CStr(p.Tag)))
        Assert.Equal(expected, pictures.Select(Function(p) Forms.Form1.tipFileName.GetToolTip(p)))
        Assert.Equal({New Size(30, 20), New Size(10, 40)}, pictures.Take(2).Select(Function(p) p.Image.Size))
        ' missing.png has no file, so its PictureBox is still listed but holds no image.
        Assert.Null(pictures(2).Image)

        ' Clicking a picture removes it, leaving the other two in their order.
        Raise(pictures(0), "OnClick", EventArgs.Empty)
        Assert.Equal(pictures.Skip(1), Forms.Form2.flpPictures.Controls.Cast(Of PictureBox)())
    End Sub

    <Fact>
    Public Sub SaveImagesWritesEachLoadedPictureOrReportsAMissingFolder()
        ListImages()
        Dim folder As String = Path.Combine(Site, "saved")
        Forms.Form2.txtDirectory.Text = folder
        ' The saved folder doesn't exist yet, so Save is expected to report "Save Error".
        Assert.Equal("Save Error", MessageCaption(Sub() Forms.Form2.btnSaveImages.PerformClick()))

        Directory.CreateDirectory(folder)
        Assert.Null(MessageCaption(Sub() Forms.Form2.btnSaveImages.PerformClick()))
        ' Only the two pictures with loaded images are written, and b.gif's file name drops
        ' "?format=300w".
        Assert.Equal({"a.png", "b.gif"}, Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Using a As Image = Image.FromFile(Path.Combine(folder, "a.png")), b As Image = Image.FromFile(Path.Combine(folder, "b.gif"))
            Assert.Equal({New Size(30, 20), New Size(10, 40)}, {a.Size, b.Size})
        End Using
    End Sub

    <Fact>
    Public Sub GetImagesSourceUrlListsCopiesAndPreviews()
        LoadPage()
        Raise(Forms.Form1.Label2, "OnClick", EventArgs.Empty)
        Forms.Form2.Button1.PerformClick()
        Dim urls As get_img_url = Forms.get_img_url
        urls.Button1.PerformClick()
        ' Unlike Form2, get_img_url also lists the script's .jpg with its query, while b.gif loses
        ' its query.
        Assert.Equal({Address("a.png"), Address("b.gif"), Address("missing.png"), Address("c.jpg?format=300w")}, urls.LstMain.Items.Cast(Of String)())

        urls.LstMain.SetSelected(1, True)
        ' Ctrl+C with item 1 selected is expected to append b.gif plus a newline to TextBox1 and
        ' set TextBox2 to it.
        Raise(urls.LstMain, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.C))
        Assert.Equal(Address("b.gif") & Environment.NewLine, urls.TextBox1.Text)
        Assert.Equal(Address("b.gif"), urls.TextBox2.Text)

        ' Button2 previews TextBox2's address, so the picture is b.gif's 10x40 bitmap.
        urls.Button2.PerformClick()
        Assert.Equal(New Size(10, 40), urls.PictureBox1.Image.Size)
    End Sub
End Class
