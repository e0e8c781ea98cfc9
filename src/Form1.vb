' Loads the typed address into the embedded browser, and opens the page's HTML in Notepad or the
' image-listing form when a label is clicked. Navigation failures are caught and shown in a
' message box.
Imports System.IO

Public Class Form1


    Private Sub GhostButton1_Click(sender As Object, e As EventArgs) Handles GhostButton1.Click
        Try
            WebBrowser1.Navigate(GhostTextBox1.Text)

        Catch ex As Exception
            MessageBox.Show("Error navigating to web site " & GhostTextBox1.Text & vbCrLf & ex.Message, "Navigation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        Dim sFilename As String = "viewsource.txt"
        ' The relative name resolves against the current working directory, and CreateText
        ' overwrites any earlier copy, so each click replaces the previous dump.
        Dim SW As StreamWriter = File.CreateText(sFilename)
        SW.Write(WebBrowser1.DocumentText)
        SW.Close()
        System.Diagnostics.Process.Start("notepad.exe", sFilename)
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        Form2.Show()
    End Sub


End Class
