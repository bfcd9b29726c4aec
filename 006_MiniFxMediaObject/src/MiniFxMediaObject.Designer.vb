<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MiniFxMediaObject
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MiniFxMediaObject))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnStop = New Infragistics.Win.Misc.UltraButton()
        Me.ImageListPlay = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPlay = New Infragistics.Win.Misc.UltraButton()
        Me.lblName = New System.Windows.Forms.LinkLabel()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnStop
        '
        Me.btnStop.AcceptsFocus = False
        Appearance1.BackColor = System.Drawing.Color.Silver
        Appearance1.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance1.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.Image = "stop.png"
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnStop.Appearance = Appearance1
        Me.btnStop.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnStop.ImageList = Me.ImageListPlay
        Me.btnStop.ImageSize = New System.Drawing.Size(32, 32)
        Me.btnStop.Location = New System.Drawing.Point(60, 4)
        Me.btnStop.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.btnStop.Name = "btnStop"
        Appearance2.Image = "stop_hot.png"
        Me.btnStop.PressedAppearance = Appearance2
        Me.btnStop.ShowFocusRect = False
        Me.btnStop.Size = New System.Drawing.Size(55, 32)
        Me.btnStop.TabIndex = 16
        Me.btnStop.TabStop = False
        '
        'ImageListPlay
        '
        Me.ImageListPlay.ImageStream = CType(resources.GetObject("ImageListPlay.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPlay.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListPlay.Images.SetKeyName(0, "back.png")
        Me.ImageListPlay.Images.SetKeyName(1, "back_hot.png")
        Me.ImageListPlay.Images.SetKeyName(2, "play.png")
        Me.ImageListPlay.Images.SetKeyName(3, "play_hot.png")
        Me.ImageListPlay.Images.SetKeyName(4, "pause.png")
        Me.ImageListPlay.Images.SetKeyName(5, "pause_hot.png")
        Me.ImageListPlay.Images.SetKeyName(6, "stop.png")
        Me.ImageListPlay.Images.SetKeyName(7, "stop_hot.png")
        Me.ImageListPlay.Images.SetKeyName(8, "next.png")
        Me.ImageListPlay.Images.SetKeyName(9, "next_hot.png")
        '
        'btnPlay
        '
        Me.btnPlay.AcceptsFocus = False
        Appearance3.BackColor = System.Drawing.Color.Silver
        Appearance3.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance3.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.Image = "play.png"
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnPlay.Appearance = Appearance3
        Me.btnPlay.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnPlay.ImageList = Me.ImageListPlay
        Me.btnPlay.ImageSize = New System.Drawing.Size(32, 32)
        Me.btnPlay.Location = New System.Drawing.Point(3, 4)
        Me.btnPlay.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.btnPlay.Name = "btnPlay"
        Appearance4.Image = "play_hot.png"
        Me.btnPlay.PressedAppearance = Appearance4
        Me.btnPlay.ShowFocusRect = False
        Me.btnPlay.Size = New System.Drawing.Size(55, 32)
        Me.btnPlay.TabIndex = 15
        Me.btnPlay.TabStop = False
        '
        'lblName
        '
        Me.lblName.AllowDrop = True
        Me.lblName.AutoEllipsis = True
        Me.lblName.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblName.Location = New System.Drawing.Point(122, 2)
        Me.lblName.MaximumSize = New System.Drawing.Size(155, 36)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(155, 36)
        Me.lblName.TabIndex = 18
        Me.lblName.TabStop = True
        Me.lblName.Text = "<...>"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(122, 28)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(29, 13)
        Me.lblTime.TabIndex = 19
        Me.lblTime.Text = "0:00"
        '
        'MiniFxMediaObject
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnPlay)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(280, 42)
        Me.MinimumSize = New System.Drawing.Size(280, 42)
        Me.Name = "MiniFxMediaObject"
        Me.Size = New System.Drawing.Size(280, 42)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnStop As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnPlay As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ImageListPlay As System.Windows.Forms.ImageList
    Friend WithEvents lblName As System.Windows.Forms.LinkLabel
    Friend WithEvents lblTime As System.Windows.Forms.Label

End Class
