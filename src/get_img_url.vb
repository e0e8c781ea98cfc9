''' <summary>
''' Collects image addresses from the page shown in Form1's WebBrowser1, copies selected ones into
''' text boxes and previews one. Button1 fills LstMain, Ctrl+C on the list fills TextBox1 and
''' TextBox2, and Button2 loads TextBox2's address into PictureBox1, so the steps only work in that
''' order.
''' </summary>
Public Class get_img_url

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Every element is scanned, not only img tags, so anything with a matching src is listed.
        For Each tag As HtmlElement In Form1.WebBrowser1.Document.All
            ' The checks are independent substring tests, so "a.png.jpg" is added twice and
            ' "photo.jpeg" not at all.
            If tag.GetAttribute("src").ToLower.Contains(".jpg") Then
                Dim imgtag As String = tag.GetAttribute("src")
                LstMain.Items.Add(imgtag)
            End If
            If tag.GetAttribute("src").ToLower.Contains(".png") Then
                Dim imgtag As String = tag.GetAttribute("src")
                ' "x.png?format=300w" becomes "x.png"; jpg and svg entries keep the suffix.
                LstMain.Items.Add(imgtag.Replace("?format=300w", "").Trim)
            End If
            If tag.GetAttribute("src").ToLower.Contains(".gif") Then
                Dim imgtag As String = tag.GetAttribute("src")
                LstMain.Items.Add(imgtag.Replace("?format=300w", "").Trim)
            End If
            If tag.GetAttribute("src").ToLower.Contains(".ico") Then
                Dim imgtag As String = tag.GetAttribute("src")
                LstMain.Items.Add(imgtag.Replace("?format=300w", "").Trim)
            End If
            If tag.GetAttribute("src").ToLower.Contains(".bmp") Then
                Dim imgtag As String = tag.GetAttribute("src")
                LstMain.Items.Add(imgtag.Replace("?format=300w", "").Trim)
            End If
            If tag.GetAttribute("src").ToLower.Contains(".svg") Then
                Dim imgtag As String = tag.GetAttribute("src")
                LstMain.Items.Add(imgtag)
            End If


        Next
    End Sub

    Private Sub LstMain_KeyDown(sender As Object, e As KeyEventArgs) Handles LstMain.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.C Then
            Dim builder As New System.Text.StringBuilder
            For Each selection In LstMain.SelectedItems
                builder.AppendLine(selection.ToString)
            Next
            If builder.Length > 0 Then
                TextBox1.Text = builder.ToString
                ' Trim drops AppendLine's final line break, so one selected item yields a single
                ' loadable address.
                TextBox2.Text = TextBox1.Text.Replace("?format=300w", "").Trim
            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Load runs synchronously, blocking the form during the download. Setting ImageLocation
        ' first would start another, asynchronous load under Mono, which collides with this one.
        PictureBox1.Load(TextBox2.Text)
    End Sub
End Class
