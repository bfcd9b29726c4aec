<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBulk2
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
   Friend WithEvents cmdCancel As System.Windows.Forms.Button
   Friend WithEvents cmdOK As System.Windows.Forms.Button
   Friend WithEvents rbCopy As System.Windows.Forms.RadioButton
   Friend WithEvents rbMove As System.Windows.Forms.RadioButton
   Friend WithEvents lblCopy1 As System.Windows.Forms.Label
   Friend WithEvents lblMove1 As System.Windows.Forms.Label
   Friend WithEvents lblCopy2 As System.Windows.Forms.Label
   Friend WithEvents lblMove2 As System.Windows.Forms.Label
   Friend WithEvents chkRecycle As System.Windows.Forms.CheckBox
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBulk2))
      Me.cmdCancel = New System.Windows.Forms.Button
      Me.cmdOK = New System.Windows.Forms.Button
      Me.rbCopy = New System.Windows.Forms.RadioButton
      Me.rbMove = New System.Windows.Forms.RadioButton
      Me.lblCopy1 = New System.Windows.Forms.Label
      Me.lblMove1 = New System.Windows.Forms.Label
      Me.lblCopy2 = New System.Windows.Forms.Label
      Me.lblMove2 = New System.Windows.Forms.Label
      Me.chkRecycle = New System.Windows.Forms.CheckBox
      Me.SuspendLayout()
      '
      'cmdCancel
      '
      Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.cmdCancel.Location = New System.Drawing.Point(227, 269)
      Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2)
      Me.cmdCancel.Name = "cmdCancel"
      Me.cmdCancel.Size = New System.Drawing.Size(92, 34)
      Me.cmdCancel.TabIndex = 3
      Me.cmdCancel.Text = "Cancel"
      Me.cmdCancel.UseVisualStyleBackColor = True
      '
      'cmdOK
      '
      Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.cmdOK.Location = New System.Drawing.Point(129, 269)
      Me.cmdOK.Margin = New System.Windows.Forms.Padding(2)
      Me.cmdOK.Name = "cmdOK"
      Me.cmdOK.Size = New System.Drawing.Size(92, 34)
      Me.cmdOK.TabIndex = 2
      Me.cmdOK.Text = "OK"
      Me.cmdOK.UseVisualStyleBackColor = True
      '
      'rbCopy
      '
      Me.rbCopy.AutoSize = True
      Me.rbCopy.Checked = True
      Me.rbCopy.Location = New System.Drawing.Point(65, 35)
      Me.rbCopy.Name = "rbCopy"
      Me.rbCopy.Size = New System.Drawing.Size(95, 18)
      Me.rbCopy.TabIndex = 4
      Me.rbCopy.TabStop = True
      Me.rbCopy.Text = "COPY Tracks"
      Me.rbCopy.UseVisualStyleBackColor = True
      '
      'rbMove
      '
      Me.rbMove.AutoSize = True
      Me.rbMove.Location = New System.Drawing.Point(65, 137)
      Me.rbMove.Name = "rbMove"
      Me.rbMove.Size = New System.Drawing.Size(97, 18)
      Me.rbMove.TabIndex = 5
      Me.rbMove.Text = "MOVE Tracks"
      Me.rbMove.UseVisualStyleBackColor = True
      '
      'lblCopy1
      '
      Me.lblCopy1.AutoSize = True
      Me.lblCopy1.Location = New System.Drawing.Point(81, 61)
      Me.lblCopy1.Name = "lblCopy1"
      Me.lblCopy1.Size = New System.Drawing.Size(107, 14)
      Me.lblCopy1.TabIndex = 6
      Me.lblCopy1.Text = "Tracks are copied."
      '
      'lblMove1
      '
      Me.lblMove1.AutoSize = True
      Me.lblMove1.Location = New System.Drawing.Point(81, 163)
      Me.lblMove1.Name = "lblMove1"
      Me.lblMove1.Size = New System.Drawing.Size(108, 14)
      Me.lblMove1.TabIndex = 7
      Me.lblMove1.Text = "Tracks are moved."
      '
      'lblCopy2
      '
      Me.lblCopy2.AutoSize = True
      Me.lblCopy2.Location = New System.Drawing.Point(81, 83)
      Me.lblCopy2.Name = "lblCopy2"
      Me.lblCopy2.Size = New System.Drawing.Size(171, 14)
      Me.lblCopy2.TabIndex = 8
      Me.lblCopy2.Text = "The database is not changed."
      '
      'lblMove2
      '
      Me.lblMove2.AutoSize = True
      Me.lblMove2.Location = New System.Drawing.Point(81, 185)
      Me.lblMove2.Name = "lblMove2"
      Me.lblMove2.Size = New System.Drawing.Size(317, 14)
      Me.lblMove2.TabIndex = 9
      Me.lblMove2.Text = "The database is changed to link to the new file location."
      '
      'chkRecycle
      '
      Me.chkRecycle.AutoSize = True
      Me.chkRecycle.Checked = True
      Me.chkRecycle.CheckState = System.Windows.Forms.CheckState.Checked
      Me.chkRecycle.Location = New System.Drawing.Point(84, 214)
      Me.chkRecycle.Name = "chkRecycle"
      Me.chkRecycle.Size = New System.Drawing.Size(148, 18)
      Me.chkRecycle.TabIndex = 10
      Me.chkRecycle.Text = "Recycle Empty Folders"
      Me.chkRecycle.UseVisualStyleBackColor = True
      '
      'frmBulk2
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(451, 325)
      Me.Controls.Add(Me.chkRecycle)
      Me.Controls.Add(Me.lblMove2)
      Me.Controls.Add(Me.lblCopy2)
      Me.Controls.Add(Me.lblMove1)
      Me.Controls.Add(Me.lblCopy1)
      Me.Controls.Add(Me.rbMove)
      Me.Controls.Add(Me.rbCopy)
      Me.Controls.Add(Me.cmdCancel)
      Me.Controls.Add(Me.cmdOK)
      Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MaximizeBox = False
      Me.MaximumSize = New System.Drawing.Size(467, 363)
      Me.MinimizeBox = False
      Me.MinimumSize = New System.Drawing.Size(467, 363)
      Me.Name = "frmBulk2"
      Me.RightToLeftLayout = True
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
      Me.Text = "Bulk File Operations"
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub

End Class
