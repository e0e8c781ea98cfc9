' Lists the images of the page shown in Form1's browser as thumbnails, downloading each src
' address with WebClient, and saves the downloaded images to a chosen folder. One button both
' starts and stops a run. The run calls Application.DoEvents between downloads, so a second click
' or closing the form can clear m_Running, and the loop checks that flag after each image.
' Clicking a thumbnail removes it, so a save writes only the thumbnails that remain.
Imports System.IO
Imports System.Net
Imports System.Drawing
Public Class Form2
    'params:base64
    'return the decoded byte array
    Public Function ConvertBase64ToByteArray(ByVal base64 As String) As Byte()
        ' FromBase64String throws FormatException for malformed input, and this function does not
        ' catch it.
        Return System.Convert.FromBase64String(base64)
    End Function
    'params:BA
    'return image 
    Private Function convertbytetoimage(ByVal BA As Byte())
        Dim MS As New MemoryStream(BA)
        Dim img As Image
        ' If FromStream fails, the assignment is skipped and img stays Nothing, so Nothing is
        ' returned.
        On Error Resume Next
        img = Bitmap.FromStream(MS)
        On Error Resume Next
        Return img
    End Function

    ''' <summary>
    ''' True only while the listing loop runs; a Stop click, closing the form, or the loop's end
    ''' clears it.
    ''' </summary>
    Private m_Running As Boolean = False

    'click the list images button
    Private Sub btnListImages_Click(sender As Object, e As EventArgs) Handles btnListImages.Click

        ' The caption decides the action: only "List Images" starts a run, once Form1 has a page;
        ' otherwise it just clears m_Running.
        If btnListImages.Text = "List Images" AndAlso Form1.WebBrowser1.Document IsNot Nothing Then

            Cursor = Cursors.WaitCursor
            btnListImages.Text = "Stop"
            btnSaveImages.Enabled = False

            ' Lets the new "Stop" caption paint before the downloads block the UI thread.
            Application.DoEvents()

            Dim i As Integer
            ' The loop counts down because detaching a control removes it from the collection and
            ' shifts the later indexes.
            For i = flpPictures.Controls.Count - 1 To 0 Step -1
                Dim old As PictureBox = flpPictures.Controls(i)
                old.Parent = Nothing
                If old.Image IsNot Nothing Then old.Image.Dispose()
                old.Dispose()
            Next i


            Dim doc As HtmlDocument = Form1.WebBrowser1.Document
            m_Running = True

            For Each element As HtmlElement In doc.Images
                Dim sSrc As String = element.GetAttribute("src")
                Dim pic As New PictureBox
                pic.BorderStyle = BorderStyle.Fixed3D
                pic.SizeMode = PictureBoxSizeMode.AutoSize
                ' Returns Nothing on any download or decode failure, which leaves an empty box
                ' that saving skips.
                pic.Image = GetPicture(sSrc)
                pic.Parent = flpPictures
                ' The src kept here is parsed as a Uri when saving, to build the file name.
                pic.Tag = sSrc
                Form1.tipFileName.SetToolTip(pic, sSrc)
                AddHandler pic.Click, AddressOf pic_Click
                ' Lets the thumbnail appear and lets a Stop click or FormClosing run, either of
                ' which ends the loop at the check below.
                Application.DoEvents()

                If Not m_Running Then
                    Exit For
                End If
            Next

            m_Running = False
            btnListImages.Text = "List Images"
            btnListImages.Enabled = True
            btnSaveImages.Enabled = True

            Cursor = Cursors.Default
        Else
            ' The run still in progress sees the cleared flag, exits, and restores the caption and
            ' buttons itself.
            m_Running = False
        End If
        

    End Sub


    Private Function GetPicture(ByVal url As String) As Image
        Dim img As Image

        Try
            url = Trim(url)
            If Not url.ToLower.StartsWith("") Then
                url = "" & url
            End If
            ' DownloadData blocks until the whole response arrives; any failure falls into the
            ' Catch.
            Dim wc As New WebClient
            Dim aryImg As Byte() = wc.DownloadData(url)
            Dim ms As New MemoryStream(aryImg)
            ' The stream is left open because a bitmap read from a stream needs that stream for as
            ' long as the image lives.
            img = Bitmap.FromStream(ms)

        Catch ex As Exception
            Console.Write("Error downloading picture " & url & vbCrLf & ex.Message)
            Return Nothing
        End Try
       
        Return img

    End Function


    Private Sub pic_Click(sender As Object, e As EventArgs)
        Dim pic As PictureBox = sender
        ' Detaching removes the thumbnail from flpPictures, so a later save no longer writes it.
        pic.Parent = Nothing
        If pic.Image IsNot Nothing Then pic.Image.Dispose()
        pic.Dispose()

    End Sub


    Private Sub Form2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        m_Running = False

    End Sub


    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The startup folder is the default save target.
        txtDirectory.Text = Application.StartupPath
    End Sub

    Private Sub LstMain_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        get_img_url.Show()
    End Sub

    ''' <summary>
    ''' Saves each downloaded picture into the folder in txtDirectory, named after the end of its
    ''' address's path; a picture whose download failed has no Image and is skipped.
    ''' </summary>
    Private Sub btnSaveImages_Click(sender As Object, e As EventArgs) Handles btnSaveImages.Click
        Try
            ' A missing folder is reported with its path, before any image is written.
            If Not Directory.Exists(txtDirectory.Text) Then
                Throw New DirectoryNotFoundException("The folder """ & txtDirectory.Text & """ doesn't exist.")
            End If
            For Each pic As PictureBox In flpPictures.Controls
                If pic.Image IsNot Nothing Then
                    Dim sName As String = Path.GetFileName(New Uri(pic.Tag).LocalPath)
                    pic.Image.Save(Path.Combine(txtDirectory.Text, sName))
                End If
            Next

        Catch ex As Exception
            MessageBox.Show("Error saving images to " & txtDirectory.Text & vbCrLf & ex.Message, "Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtDirectory_TextChanged(sender As Object, e As EventArgs) Handles txtDirectory.TextChanged

    End Sub

    Private Sub flpPictures_Paint(sender As Object, e As PaintEventArgs) Handles flpPictures.Paint

    End Sub
End Class
