<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmunhide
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmunhide))
        Me.lvfiles = New System.Windows.Forms.ListView()
        Me.coldata = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colpath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tbpath = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbbrowse = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbscan = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbselectall = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbunselectall = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbunhide = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tbstat = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvfiles
        '
        Me.lvfiles.BackColor = System.Drawing.SystemColors.Window
        Me.lvfiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.coldata, Me.colpath})
        Me.lvfiles.FullRowSelect = True
        Me.lvfiles.GridLines = True
        Me.lvfiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvfiles.LargeImageList = Me.ImageList1
        Me.lvfiles.Location = New System.Drawing.Point(0, 53)
        Me.lvfiles.Name = "lvfiles"
        Me.lvfiles.Size = New System.Drawing.Size(488, 237)
        Me.lvfiles.SmallImageList = Me.ImageList1
        Me.lvfiles.TabIndex = 4
        Me.lvfiles.UseCompatibleStateImageBehavior = False
        '
        'coldata
        '
        Me.coldata.Text = "Name"
        Me.coldata.Width = 342
        '
        'colpath
        '
        Me.colpath.Text = "Path"
        Me.colpath.Width = 3
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "mapistub_ICON_ATTACH.ico")
        Me.ImageList1.Images.SetKeyName(1, "ieakui_805.ico")
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tbpath, Me.ToolStripSeparator1, Me.tbbrowse, Me.ToolStripSeparator2, Me.tbscan, Me.ToolStripSeparator3})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(488, 25)
        Me.ToolStrip2.Stretch = True
        Me.ToolStrip2.TabIndex = 13
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(68, 22)
        Me.ToolStripLabel1.Text = "Select Path:"
        '
        'tbpath
        '
        Me.tbpath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbpath.Name = "tbpath"
        Me.tbpath.Size = New System.Drawing.Size(260, 25)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tbbrowse
        '
        Me.tbbrowse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbrowse.Image = CType(resources.GetObject("tbbrowse.Image"), System.Drawing.Image)
        Me.tbbrowse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbbrowse.Name = "tbbrowse"
        Me.tbbrowse.Size = New System.Drawing.Size(58, 22)
        Me.tbbrowse.Text = "Browse..."
        Me.tbbrowse.ToolTipText = "Browse for files and folders"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tbscan
        '
        Me.tbscan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbscan.Image = CType(resources.GetObject("tbscan.Image"), System.Drawing.Image)
        Me.tbscan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbscan.Name = "tbscan"
        Me.tbscan.Size = New System.Drawing.Size(64, 22)
        Me.tbscan.Text = "Scan Now"
        Me.tbscan.ToolTipText = "Scan for hidden files and folders"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripSeparator6, Me.tbselectall, Me.ToolStripSeparator4, Me.tbunselectall, Me.ToolStripSeparator5, Me.tbunhide, Me.ToolStripSeparator7})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 25)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(488, 25)
        Me.ToolStrip1.TabIndex = 14
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(88, 22)
        Me.ToolStripLabel2.Text = "Choose Action:"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'tbselectall
        '
        Me.tbselectall.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbselectall.Image = CType(resources.GetObject("tbselectall.Image"), System.Drawing.Image)
        Me.tbselectall.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbselectall.Name = "tbselectall"
        Me.tbselectall.Size = New System.Drawing.Size(59, 22)
        Me.tbselectall.Text = "Select All"
        Me.tbselectall.ToolTipText = "Select all items"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tbunselectall
        '
        Me.tbunselectall.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbunselectall.Image = CType(resources.GetObject("tbunselectall.Image"), System.Drawing.Image)
        Me.tbunselectall.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbunselectall.Name = "tbunselectall"
        Me.tbunselectall.Size = New System.Drawing.Size(73, 22)
        Me.tbunselectall.Text = "Unselect All"
        Me.tbunselectall.ToolTipText = "Unselect all items"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tbunhide
        '
        Me.tbunhide.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbunhide.Image = CType(resources.GetObject("tbunhide.Image"), System.Drawing.Image)
        Me.tbunhide.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbunhide.Name = "tbunhide"
        Me.tbunhide.Size = New System.Drawing.Size(49, 22)
        Me.tbunhide.Text = "Unhide"
        Me.tbunhide.ToolTipText = "Unhides files and folders"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbstat})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 293)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(488, 22)
        Me.StatusStrip1.TabIndex = 15
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tbstat
        '
        Me.tbstat.Name = "tbstat"
        Me.tbstat.Size = New System.Drawing.Size(0, 17)
        '
        'frmunhide
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(488, 315)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.lvfiles)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmunhide"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "File and Folder Unhider"
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvfiles As System.Windows.Forms.ListView
    Friend WithEvents coldata As System.Windows.Forms.ColumnHeader
    Friend WithEvents colpath As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tbpath As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbbrowse As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbscan As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tbselectall As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbunselectall As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbunhide As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tbstat As System.Windows.Forms.ToolStripStatusLabel
End Class
