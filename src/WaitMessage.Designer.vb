<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaitMessage
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.lblText = New System.Windows.Forms.Label()
    Me.lblLatin = New System.Windows.Forms.Label()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'lblText
    '
    Me.lblText.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lblText.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.lblText.ForeColor = System.Drawing.Color.ForestGreen
    Me.lblText.Location = New System.Drawing.Point(2, 2)
    Me.lblText.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.lblText.Name = "lblText"
    Me.lblText.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.lblText.Size = New System.Drawing.Size(683, 57)
    Me.lblText.TabIndex = 0
    Me.lblText.Text = "لطفاً چند لحظه صبر نماييد!"
    Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblLatin
    '
    Me.lblLatin.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.lblLatin.ForeColor = System.Drawing.Color.Navy
    Me.lblLatin.Location = New System.Drawing.Point(2, 59)
    Me.lblLatin.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.lblLatin.Name = "lblLatin"
    Me.lblLatin.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblLatin.Size = New System.Drawing.Size(683, 36)
    Me.lblLatin.TabIndex = 2
    Me.lblLatin.Text = "Latin"
    Me.lblLatin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'btnCancel
    '
    Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Lavender
    Me.btnCancel.FlatAppearance.BorderSize = 0
    Me.btnCancel.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(200, Byte), Integer))
    Me.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Lavender
    Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lavender
    Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnCancel.Image = My.Resources.Resources.IC_Cancel
    Me.btnCancel.Location = New System.Drawing.Point(2, 4)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(27, 27)
    Me.btnCancel.TabIndex = 9
    Me.btnCancel.UseVisualStyleBackColor = False
    '
    'ProgressBar1
    '
    Me.ProgressBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(220, Byte), Integer))
    Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.ProgressBar1.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
    Me.ProgressBar1.ForeColor = System.Drawing.Color.Navy
    Me.ProgressBar1.Location = New System.Drawing.Point(2, 95)
    Me.ProgressBar1.Name = "ProgressBar1"
    Me.ProgressBar1.Size = New System.Drawing.Size(683, 5)
    Me.ProgressBar1.Step = 1
    Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
    Me.ProgressBar1.TabIndex = 10
    Me.ProgressBar1.Text = "لطفاً صبر كنيد"
    Me.ProgressBar1.Value = 100
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(183, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(230, Byte), Integer))
    Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Label1.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.Navy
    Me.Label1.Location = New System.Drawing.Point(2, 100)
    Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.Label1.Name = "Label1"
    Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.Label1.Size = New System.Drawing.Size(683, 35)
    Me.Label1.TabIndex = 11
    Me.Label1.Text = "منتظر بمانید"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'WaitMessage
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(250, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(687, 137)
    Me.ControlBox = False
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.lblText)
    Me.Controls.Add(Me.lblLatin)
    Me.Controls.Add(Me.ProgressBar1)
    Me.Controls.Add(Me.Label1)
    Me.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Margin = New System.Windows.Forms.Padding(2)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "WaitMessage"
    Me.Opacity = 0.9R
    Me.Padding = New System.Windows.Forms.Padding(2)
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.TransparencyKey = System.Drawing.Color.Fuchsia
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents lblText As Label
  Friend WithEvents lblLatin As Label
  Friend WithEvents btnCancel As Button
  Friend WithEvents ProgressBar1 As ProgressBar
  Friend WithEvents Label1 As Label
End Class
