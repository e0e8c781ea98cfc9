Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the program the way a user does: through its forms' default instances, their controls'
''' own event methods, and a page with images written to a temp folder.
''' </summary>
Module Helpers
    ReadOnly Property Forms As virus_image_download.My.MyProject.MyForms = virus_image_download.My.MyProject.Forms

    ''' <summary>
    ''' Calls a control's protected event method, such as OnClick, as a click or key press would.
    ''' </summary>
    Sub Raise(target As Control, method As String, e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' Runs action and returns the caption of the message box that it shows, closing that box.
    ''' </summary>
    Function MessageCaption(action As Action) As String
        Dim caption As String = Nothing
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each box As Form In Application.OpenForms
                                           If box.Modal Then caption = box.Text : box.Close() : Exit For
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return caption
    End Function

    ''' <summary>
    ''' A folder holding index.html, whose imgs are a.png, b.gif (under a "?format=300w" address)
    ''' and missing.png, which doesn't exist, and whose script has a .jpg address.
    ''' </summary>
    ReadOnly Property PageSource As String = "<html><body><p>two images</p><img src=""a.png""><img src=""b.gif?format=300w"">" &
        "<img src=""missing.png""><script src=""c.jpg?format=300w""></script></body></html>"
    ReadOnly Property Site As String = MakeSite()

    Function Address(name As String) As String
        Return "file://" & Site & "/" & name
    End Function

    Private Function MakeSite() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "vid" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "index.html"), PageSource)
        Using png As New Bitmap(30, 20), gif As New Bitmap(10, 40)
            png.Save(Path.Combine(folder, "a.png"), Imaging.ImageFormat.Png)
            gif.Save(Path.Combine(folder, "b.gif"), Imaging.ImageFormat.Gif)
        End Using
        Return folder
    End Function

    ''' <summary>
    ''' Types the page's address into Form1 and presses Go.
    ''' </summary>
    Sub LoadPage()
        Forms.Form1.Show()
        Forms.Form1.GhostTextBox1.Text = Address("index.html")
        Assert.Null(MessageCaption(Sub() Raise(Forms.Form1.GhostButton1, "OnClick", EventArgs.Empty)))
    End Sub
End Module
