<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLayout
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuCancelLayout = New System.Windows.Forms.MenuItem
        Me.mnuSaveLayout = New System.Windows.Forms.MenuItem
        Me.pbLayout = New System.Windows.Forms.PictureBox
        Me.btnMoveIconUp = New System.Windows.Forms.Button
        Me.btnMoveIconLeft = New System.Windows.Forms.Button
        Me.btnMoveIconRight = New System.Windows.Forms.Button
        Me.btnMoveIconDown = New System.Windows.Forms.Button
        Me.nudNumberOfIcons = New System.Windows.Forms.NumericUpDown
        Me.nudXPos = New System.Windows.Forms.NumericUpDown
        Me.nudYPos = New System.Windows.Forms.NumericUpDown
        Me.labelxpos = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.nudWidth = New System.Windows.Forms.NumericUpDown
        Me.nudHeight = New System.Windows.Forms.NumericUpDown
        Me.pnlChooseLayout = New System.Windows.Forms.Panel
        Me.btnCancelNewLayout = New System.Windows.Forms.Button
        Me.btnSetNewLayout = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbSelectedLayout = New System.Windows.Forms.ComboBox
        Me.llNewLayout = New System.Windows.Forms.LinkLabel
        Me.pnlChooseLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuCancelLayout)
        Me.mainMenu1.MenuItems.Add(Me.mnuSaveLayout)
        '
        'mnuCancelLayout
        '
        Me.mnuCancelLayout.Enabled = False
        Me.mnuCancelLayout.Text = "Cancel"
        '
        'mnuSaveLayout
        '
        Me.mnuSaveLayout.Text = "Save"
        '
        'pbLayout
        '
        Me.pbLayout.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pbLayout.Location = New System.Drawing.Point(3, 3)
        Me.pbLayout.Name = "pbLayout"
        Me.pbLayout.Size = New System.Drawing.Size(192, 256)
        Me.pbLayout.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnMoveIconUp
        '
        Me.btnMoveIconUp.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.btnMoveIconUp.Location = New System.Drawing.Point(212, 8)
        Me.btnMoveIconUp.Name = "btnMoveIconUp"
        Me.btnMoveIconUp.Size = New System.Drawing.Size(12, 13)
        Me.btnMoveIconUp.TabIndex = 2
        '
        'btnMoveIconLeft
        '
        Me.btnMoveIconLeft.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.btnMoveIconLeft.Location = New System.Drawing.Point(201, 22)
        Me.btnMoveIconLeft.Name = "btnMoveIconLeft"
        Me.btnMoveIconLeft.Size = New System.Drawing.Size(12, 13)
        Me.btnMoveIconLeft.TabIndex = 3
        '
        'btnMoveIconRight
        '
        Me.btnMoveIconRight.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.btnMoveIconRight.Location = New System.Drawing.Point(222, 22)
        Me.btnMoveIconRight.Name = "btnMoveIconRight"
        Me.btnMoveIconRight.Size = New System.Drawing.Size(12, 13)
        Me.btnMoveIconRight.TabIndex = 4
        '
        'btnMoveIconDown
        '
        Me.btnMoveIconDown.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.btnMoveIconDown.Location = New System.Drawing.Point(212, 37)
        Me.btnMoveIconDown.Name = "btnMoveIconDown"
        Me.btnMoveIconDown.Size = New System.Drawing.Size(12, 13)
        Me.btnMoveIconDown.TabIndex = 5
        '
        'nudNumberOfIcons
        '
        Me.nudNumberOfIcons.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.nudNumberOfIcons.Location = New System.Drawing.Point(184, 263)
        Me.nudNumberOfIcons.Name = "nudNumberOfIcons"
        Me.nudNumberOfIcons.Size = New System.Drawing.Size(56, 19)
        Me.nudNumberOfIcons.TabIndex = 8
        '
        'nudXPos
        '
        Me.nudXPos.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.nudXPos.Location = New System.Drawing.Point(196, 81)
        Me.nudXPos.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.nudXPos.Name = "nudXPos"
        Me.nudXPos.Size = New System.Drawing.Size(44, 17)
        Me.nudXPos.TabIndex = 10
        '
        'nudYPos
        '
        Me.nudYPos.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.nudYPos.Location = New System.Drawing.Point(196, 135)
        Me.nudYPos.Maximum = New Decimal(New Integer() {320, 0, 0, 0})
        Me.nudYPos.Name = "nudYPos"
        Me.nudYPos.Size = New System.Drawing.Size(44, 17)
        Me.nudYPos.TabIndex = 11
        '
        'labelxpos
        '
        Me.labelxpos.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.labelxpos.Location = New System.Drawing.Point(201, 64)
        Me.labelxpos.Name = "labelxpos"
        Me.labelxpos.Size = New System.Drawing.Size(32, 14)
        Me.labelxpos.Text = "XPos:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(202, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 14)
        Me.Label1.Text = "YPos:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(201, 164)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 14)
        Me.Label2.Text = "Width:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(201, 210)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 14)
        Me.Label3.Text = "Height:"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Location = New System.Drawing.Point(122, 267)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 15)
        Me.Label4.Text = "No. of Icons:"
        '
        'nudWidth
        '
        Me.nudWidth.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.nudWidth.Location = New System.Drawing.Point(196, 181)
        Me.nudWidth.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.Size = New System.Drawing.Size(44, 17)
        Me.nudWidth.TabIndex = 15
        '
        'nudHeight
        '
        Me.nudHeight.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.nudHeight.Location = New System.Drawing.Point(196, 227)
        Me.nudHeight.Maximum = New Decimal(New Integer() {320, 0, 0, 0})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(44, 17)
        Me.nudHeight.TabIndex = 16
        '
        'pnlChooseLayout
        '
        Me.pnlChooseLayout.BackColor = System.Drawing.SystemColors.Info
        Me.pnlChooseLayout.Controls.Add(Me.cmbSelectedLayout)
        Me.pnlChooseLayout.Controls.Add(Me.btnCancelNewLayout)
        Me.pnlChooseLayout.Controls.Add(Me.btnSetNewLayout)
        Me.pnlChooseLayout.Controls.Add(Me.Label6)
        Me.pnlChooseLayout.Controls.Add(Me.Label5)
        Me.pnlChooseLayout.Location = New System.Drawing.Point(67, 135)
        Me.pnlChooseLayout.Name = "pnlChooseLayout"
        Me.pnlChooseLayout.Size = New System.Drawing.Size(123, 117)
        Me.pnlChooseLayout.Visible = False
        '
        'btnCancelNewLayout
        '
        Me.btnCancelNewLayout.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.btnCancelNewLayout.Location = New System.Drawing.Point(7, 89)
        Me.btnCancelNewLayout.Name = "btnCancelNewLayout"
        Me.btnCancelNewLayout.Size = New System.Drawing.Size(57, 20)
        Me.btnCancelNewLayout.TabIndex = 7
        Me.btnCancelNewLayout.Text = "Cancel"
        '
        'btnSetNewLayout
        '
        Me.btnSetNewLayout.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.btnSetNewLayout.Location = New System.Drawing.Point(82, 89)
        Me.btnSetNewLayout.Name = "btnSetNewLayout"
        Me.btnSetNewLayout.Size = New System.Drawing.Size(37, 20)
        Me.btnSetNewLayout.TabIndex = 6
        Me.btnSetNewLayout.Text = "OK"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label6.Location = New System.Drawing.Point(7, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 25)
        Me.Label6.Text = "Choose a pre-defined layout from the list:"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(7, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 21)
        Me.Label5.Text = "Preset Layout"
        '
        'cmbSelectedLayout
        '
        Me.cmbSelectedLayout.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.cmbSelectedLayout.Location = New System.Drawing.Point(7, 57)
        Me.cmbSelectedLayout.Name = "cmbSelectedLayout"
        Me.cmbSelectedLayout.Size = New System.Drawing.Size(112, 19)
        Me.cmbSelectedLayout.TabIndex = 2
        '
        'llNewLayout
        '
        Me.llNewLayout.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Underline)
        Me.llNewLayout.Location = New System.Drawing.Point(3, 265)
        Me.llNewLayout.Name = "llNewLayout"
        Me.llNewLayout.Size = New System.Drawing.Size(107, 14)
        Me.llNewLayout.TabIndex = 23
        Me.llNewLayout.Text = "Click to choose preset"
        '
        'frmLayout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlChooseLayout)
        Me.Controls.Add(Me.nudNumberOfIcons)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.llNewLayout)
        Me.Controls.Add(Me.nudHeight)
        Me.Controls.Add(Me.nudWidth)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.labelxpos)
        Me.Controls.Add(Me.nudYPos)
        Me.Controls.Add(Me.nudXPos)
        Me.Controls.Add(Me.btnMoveIconDown)
        Me.Controls.Add(Me.btnMoveIconRight)
        Me.Controls.Add(Me.btnMoveIconLeft)
        Me.Controls.Add(Me.btnMoveIconUp)
        Me.Controls.Add(Me.pbLayout)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmLayout"
        Me.Text = "frmLayout"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlChooseLayout.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbLayout As System.Windows.Forms.PictureBox
    Friend WithEvents btnMoveIconUp As System.Windows.Forms.Button
    Friend WithEvents btnMoveIconLeft As System.Windows.Forms.Button
    Friend WithEvents btnMoveIconRight As System.Windows.Forms.Button
    Friend WithEvents btnMoveIconDown As System.Windows.Forms.Button
    Friend WithEvents mnuCancelLayout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveLayout As System.Windows.Forms.MenuItem
    Friend WithEvents nudNumberOfIcons As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudXPos As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudYPos As System.Windows.Forms.NumericUpDown
    Friend WithEvents labelxpos As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents pnlChooseLayout As System.Windows.Forms.Panel
    Friend WithEvents btnSetNewLayout As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbSelectedLayout As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancelNewLayout As System.Windows.Forms.Button
    Friend WithEvents llNewLayout As System.Windows.Forms.LinkLabel

End Class
