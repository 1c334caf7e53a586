Partial Class UcSearchBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtSearchBox As SearchBox
    Friend WithEvents btnClear As Telerik.WinControls.UI.RadButton
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents miShowCalendar As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents miLastDoc As ToolStripMenuItem
    Friend WithEvents miToday As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents miNextDay As ToolStripMenuItem
    Friend WithEvents miPrevDay As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents miNextMonth As ToolStripMenuItem
    Friend WithEvents miPrevMonth As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents miNextYear As ToolStripMenuItem
    Friend WithEvents miPrevYear As ToolStripMenuItem
    Friend WithEvents miClear As ToolStripMenuItem
    Friend WithEvents miOnSorted As ToolStripMenuItem
    Friend WithEvents btnHelp As Telerik.WinControls.UI.RadButton
    Friend WithEvents cbOnSorted As Telerik.WinControls.UI.RadCheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cbOnSorted = New Telerik.WinControls.UI.RadCheckBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.miOnSorted = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowCalendar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.miLastDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.miToday = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miNextDay = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPrevDay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miNextMonth = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPrevMonth = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.miNextYear = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPrevYear = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnClear = New Telerik.WinControls.UI.RadButton()
        Me.btnHelp = New Telerik.WinControls.UI.RadButton()
        Me.txtSearchBox = New DorraTia.SearchBox()
        CType(Me.cbOnSorted, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearchBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbOnSorted
        '
        Me.cbOnSorted.AutoSize = False
        Me.cbOnSorted.CheckAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbOnSorted.DisplayStyle = Telerik.WinControls.DisplayStyle.None
        Me.cbOnSorted.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbOnSorted.Location = New System.Drawing.Point(20, 0)
        Me.cbOnSorted.Name = "cbOnSorted"
        Me.cbOnSorted.Size = New System.Drawing.Size(20, 25)
        Me.cbOnSorted.TabIndex = 1
        Me.cbOnSorted.Text = "فقط ستون(های) مرتب شده"
        Me.cbOnSorted.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbOnSorted.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miClear, Me.miOnSorted})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(280, 48)
        '
        'miClear
        '
        Me.miClear.Name = "miClear"
        Me.miClear.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.miClear.Size = New System.Drawing.Size(279, 22)
        Me.miClear.Text = "خالی کردن"
        '
        'miOnSorted
        '
        Me.miOnSorted.CheckOnClick = True
        Me.miOnSorted.Name = "miOnSorted"
        Me.miOnSorted.Size = New System.Drawing.Size(279, 22)
        Me.miOnSorted.Text = "فقط جستجوی ستون(های) مرتب شده"
        '
        'miShowCalendar
        '
        Me.miShowCalendar.Name = "miShowCalendar"
        Me.miShowCalendar.Size = New System.Drawing.Size(32, 19)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 6)
        '
        'miLastDoc
        '
        Me.miLastDoc.Name = "miLastDoc"
        Me.miLastDoc.Size = New System.Drawing.Size(32, 19)
        '
        'miToday
        '
        Me.miToday.Name = "miToday"
        Me.miToday.Size = New System.Drawing.Size(32, 19)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 6)
        '
        'miNextDay
        '
        Me.miNextDay.Name = "miNextDay"
        Me.miNextDay.Size = New System.Drawing.Size(32, 19)
        '
        'miPrevDay
        '
        Me.miPrevDay.Name = "miPrevDay"
        Me.miPrevDay.Size = New System.Drawing.Size(32, 19)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 6)
        '
        'miNextMonth
        '
        Me.miNextMonth.Name = "miNextMonth"
        Me.miNextMonth.Size = New System.Drawing.Size(32, 19)
        '
        'miPrevMonth
        '
        Me.miPrevMonth.Name = "miPrevMonth"
        Me.miPrevMonth.Size = New System.Drawing.Size(32, 19)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 6)
        '
        'miNextYear
        '
        Me.miNextYear.Name = "miNextYear"
        Me.miNextYear.Size = New System.Drawing.Size(32, 19)
        '
        'miPrevYear
        '
        Me.miPrevYear.Name = "miPrevYear"
        Me.miPrevYear.Size = New System.Drawing.Size(32, 19)
        '
        'btnClear
        '
        Me.btnClear.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.btnClear.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnClear.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Image = Global.DorraTia.My.Resources.Resources.IC_Cancel
        Me.btnClear.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClear.Location = New System.Drawing.Point(40, 0)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(20, 25)
        Me.btnClear.TabIndex = 1
        Me.btnClear.Text = "X"
        '
        'btnHelp
        '
        Me.btnHelp.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.btnHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnHelp.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.Image = Global.DorraTia.My.Resources.Resources.help
        Me.btnHelp.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnHelp.Location = New System.Drawing.Point(0, 0)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(20, 25)
        Me.btnHelp.TabIndex = 2
        Me.btnHelp.Text = "راهنما"
        '
        'txtSearchBox
        '
        Me.txtSearchBox.BackColor = System.Drawing.Color.Beige
        Me.txtSearchBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSearchBox.Location = New System.Drawing.Point(60, 0)
        Me.txtSearchBox.MaxLength = 100
        Me.txtSearchBox.Name = "txtSearchBox"
        Me.txtSearchBox.Padding = New System.Windows.Forms.Padding(1)
        Me.txtSearchBox.Size = New System.Drawing.Size(149, 26)
        Me.txtSearchBox.TabIndex = 0
        '
        'UcSearchBox
        '
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.txtSearchBox)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.cbOnSorted)
        Me.Controls.Add(Me.btnHelp)
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UcSearchBox"
        Me.Size = New System.Drawing.Size(209, 25)
        CType(Me.cbOnSorted, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearchBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
