<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileSelect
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
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFileSelect))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuCancel = New System.Windows.Forms.MenuItem
        Me.mnuUse = New System.Windows.Forms.MenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.lblPrompt = New System.Windows.Forms.Label
        Me.pbIconPreview = New System.Windows.Forms.PictureBox
        Me.lblIconPreview = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuCancel)
        Me.mainMenu1.MenuItems.Add(Me.mnuUse)
        '
        'mnuCancel
        '
        Me.mnuCancel.Text = "Cancel"
        '
        'mnuUse
        '
        Me.mnuUse.Text = "Use"
        '
        'ImageList1
        '
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Icon))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Icon))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Icon))
        '
        'TreeView1
        '
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.Location = New System.Drawing.Point(0, 31)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(239, 177)
        Me.TreeView1.TabIndex = 0
        '
        'lblPrompt
        '
        Me.lblPrompt.Location = New System.Drawing.Point(1, 6)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(236, 22)
        Me.lblPrompt.Text = "Choose an Application:"
        '
        'pbIconPreview
        '
        Me.pbIconPreview.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pbIconPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pbIconPreview.Location = New System.Drawing.Point(182, 214)
        Me.pbIconPreview.Name = "pbIconPreview"
        Me.pbIconPreview.Size = New System.Drawing.Size(55, 51)
        Me.pbIconPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblIconPreview
        '
        Me.lblIconPreview.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblIconPreview.Location = New System.Drawing.Point(102, 248)
        Me.lblIconPreview.Name = "lblIconPreview"
        Me.lblIconPreview.Size = New System.Drawing.Size(76, 20)
        Me.lblIconPreview.Text = "Icon Preview:"
        '
        'frmFileSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.lblIconPreview)
        Me.Controls.Add(Me.pbIconPreview)
        Me.Controls.Add(Me.lblPrompt)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmFileSelect"
        Me.Text = "Select File"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents mnuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUse As System.Windows.Forms.MenuItem
    Friend WithEvents pbIconPreview As System.Windows.Forms.PictureBox
    Friend WithEvents lblIconPreview As System.Windows.Forms.Label
End Class
