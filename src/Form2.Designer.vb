<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.flpPictures = New System.Windows.Forms.FlowLayoutPanel()
        Me.txtDirectory = New System.Windows.Forms.TextBox()
        Me.btnSaveImages = New System.Windows.Forms.Button()
        Me.btnListImages = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'flpPictures
        '
        Me.flpPictures.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpPictures.AutoScroll = True
        Me.flpPictures.Location = New System.Drawing.Point(409, 124)
        Me.flpPictures.Name = "flpPictures"
        Me.flpPictures.Size = New System.Drawing.Size(733, 643)
        Me.flpPictures.TabIndex = 11
        '
        'txtDirectory
        '
        Me.txtDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDirectory.Location = New System.Drawing.Point(585, 61)
        Me.txtDirectory.Name = "txtDirectory"
        Me.txtDirectory.Size = New System.Drawing.Size(867, 20)
        Me.txtDirectory.TabIndex = 10
        '
        'btnSaveImages
        '
        Me.btnSaveImages.Location = New System.Drawing.Point(497, 61)
        Me.btnSaveImages.Name = "btnSaveImages"
        Me.btnSaveImages.Size = New System.Drawing.Size(80, 23)
        Me.btnSaveImages.TabIndex = 9
        Me.btnSaveImages.Text = "Save Images"
        Me.btnSaveImages.UseVisualStyleBackColor = True
        '
        'btnListImages
        '
        Me.btnListImages.Location = New System.Drawing.Point(409, 61)
        Me.btnListImages.Name = "btnListImages"
        Me.btnListImages.Size = New System.Drawing.Size(80, 23)
        Me.btnListImages.TabIndex = 8
        Me.btnListImages.Text = "List Images"
        Me.btnListImages.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(409, 95)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(175, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "get images source url"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1604, 796)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.flpPictures)
        Me.Controls.Add(Me.txtDirectory)
        Me.Controls.Add(Me.btnSaveImages)
        Me.Controls.Add(Me.btnListImages)
        Me.Name = "Form2"
        Me.Text = "Form2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents flpPictures As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents txtDirectory As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveImages As System.Windows.Forms.Button
    Friend WithEvents btnListImages As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
