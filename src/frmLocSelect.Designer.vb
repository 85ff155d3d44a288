<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLocSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLocSelect))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuCancel = New System.Windows.Forms.MenuItem
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.pbPW = New System.Windows.Forms.PictureBox
        Me.lblCityCode = New System.Windows.Forms.Label
        Me.txtCityCode = New System.Windows.Forms.TextBox
        Me.lblCityName = New System.Windows.Forms.Label
        Me.txtCityName = New System.Windows.Forms.TextBox
        Me.chkCityCode = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbCity = New System.Windows.Forms.ComboBox
        Me.cmbCountry = New System.Windows.Forms.ComboBox
        Me.cmbRegion = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbCitiesFromFile = New System.Windows.Forms.ComboBox
        Me.cmbCountriesFromFile = New System.Windows.Forms.ComboBox
        Me.lblLocCaption = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuCancel)
        Me.mainMenu1.MenuItems.Add(Me.mnuSave)
        '
        'mnuCancel
        '
        Me.mnuCancel.Text = "Cancel"
        '
        'mnuSave
        '
        Me.mnuSave.Text = "Save"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.pbPW)
        Me.TabPage2.Controls.Add(Me.lblCityCode)
        Me.TabPage2.Controls.Add(Me.txtCityCode)
        Me.TabPage2.Controls.Add(Me.lblCityName)
        Me.TabPage2.Controls.Add(Me.txtCityName)
        Me.TabPage2.Controls.Add(Me.chkCityCode)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.cmbCity)
        Me.TabPage2.Controls.Add(Me.cmbCountry)
        Me.TabPage2.Controls.Add(Me.cmbRegion)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Location = New System.Drawing.Point(0, 0)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(240, 245)
        Me.TabPage2.Text = "Get From Web"
        '
        'pbPW
        '
        Me.pbPW.Image = CType(resources.GetObject("pbPW.Image"), System.Drawing.Image)
        Me.pbPW.Location = New System.Drawing.Point(65, 56)
        Me.pbPW.Name = "pbPW"
        Me.pbPW.Size = New System.Drawing.Size(119, 114)
        Me.pbPW.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbPW.Visible = False
        '
        'lblCityCode
        '
        Me.lblCityCode.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblCityCode.Location = New System.Drawing.Point(33, 209)
        Me.lblCityCode.Name = "lblCityCode"
        Me.lblCityCode.Size = New System.Drawing.Size(41, 20)
        Me.lblCityCode.Text = "Code:"
        Me.lblCityCode.Visible = False
        '
        'txtCityCode
        '
        Me.txtCityCode.Location = New System.Drawing.Point(82, 208)
        Me.txtCityCode.Name = "txtCityCode"
        Me.txtCityCode.Size = New System.Drawing.Size(146, 21)
        Me.txtCityCode.TabIndex = 35
        Me.txtCityCode.Visible = False
        '
        'lblCityName
        '
        Me.lblCityName.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblCityName.Location = New System.Drawing.Point(34, 186)
        Me.lblCityName.Name = "lblCityName"
        Me.lblCityName.Size = New System.Drawing.Size(41, 20)
        Me.lblCityName.Text = "Name:"
        Me.lblCityName.Visible = False
        '
        'txtCityName
        '
        Me.txtCityName.Location = New System.Drawing.Point(82, 185)
        Me.txtCityName.Name = "txtCityName"
        Me.txtCityName.Size = New System.Drawing.Size(146, 21)
        Me.txtCityName.TabIndex = 34
        Me.txtCityName.Visible = False
        '
        'chkCityCode
        '
        Me.chkCityCode.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.chkCityCode.Location = New System.Drawing.Point(11, 160)
        Me.chkCityCode.Name = "chkCityCode"
        Me.chkCityCode.Size = New System.Drawing.Size(152, 20)
        Me.chkCityCode.TabIndex = 33
        Me.chkCityCode.Text = "Set manually"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Location = New System.Drawing.Point(11, 137)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 20)
        Me.Label4.Text = "City:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(10, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 20)
        Me.Label3.Text = "Country:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(10, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 20)
        Me.Label2.Text = "Region:"
        '
        'cmbCity
        '
        Me.cmbCity.Location = New System.Drawing.Point(80, 135)
        Me.cmbCity.Name = "cmbCity"
        Me.cmbCity.Size = New System.Drawing.Size(146, 22)
        Me.cmbCity.TabIndex = 32
        '
        'cmbCountry
        '
        Me.cmbCountry.Location = New System.Drawing.Point(80, 105)
        Me.cmbCountry.Name = "cmbCountry"
        Me.cmbCountry.Size = New System.Drawing.Size(146, 22)
        Me.cmbCountry.TabIndex = 31
        '
        'cmbRegion
        '
        Me.cmbRegion.Location = New System.Drawing.Point(79, 73)
        Me.cmbRegion.Name = "cmbRegion"
        Me.cmbRegion.Size = New System.Drawing.Size(147, 22)
        Me.cmbRegion.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(7, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(220, 49)
        Me.Label1.Text = "This is for countries OUTSIDE THE US ONLY.  It downloads a small amount of data v" & _
            "ia your GPRS or (if active) WiFi connection.  Select a region to start:"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.cmbCitiesFromFile)
        Me.TabPage1.Controls.Add(Me.cmbCountriesFromFile)
        Me.TabPage1.Controls.Add(Me.lblLocCaption)
        Me.TabPage1.Location = New System.Drawing.Point(0, 0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(240, 245)
        Me.TabPage1.Text = "Get From File"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label6.Location = New System.Drawing.Point(8, 109)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 20)
        Me.Label6.Text = "City:"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label5.Location = New System.Drawing.Point(8, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 20)
        Me.Label5.Text = "Country:"
        '
        'cmbCitiesFromFile
        '
        Me.cmbCitiesFromFile.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmbCitiesFromFile.Location = New System.Drawing.Point(83, 109)
        Me.cmbCitiesFromFile.Name = "cmbCitiesFromFile"
        Me.cmbCitiesFromFile.Size = New System.Drawing.Size(140, 20)
        Me.cmbCitiesFromFile.TabIndex = 2
        '
        'cmbCountriesFromFile
        '
        Me.cmbCountriesFromFile.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmbCountriesFromFile.Location = New System.Drawing.Point(83, 72)
        Me.cmbCountriesFromFile.Name = "cmbCountriesFromFile"
        Me.cmbCountriesFromFile.Size = New System.Drawing.Size(140, 20)
        Me.cmbCountriesFromFile.TabIndex = 1
        '
        'lblLocCaption
        '
        Me.lblLocCaption.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblLocCaption.Location = New System.Drawing.Point(8, 206)
        Me.lblLocCaption.Name = "lblLocCaption"
        Me.lblLocCaption.Size = New System.Drawing.Size(215, 39)
        Me.lblLocCaption.Text = "If your city is not listed, choose 'Get From Web' instead." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 268)
        Me.TabControl1.TabIndex = 28
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label7.Location = New System.Drawing.Point(8, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(215, 40)
        Me.Label7.Text = "Choose your country and city from the drop-down lists below:"
        '
        'frmLocSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.TabControl1)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmLocSelect"
        Me.Text = "Select Location"
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents pbPW As System.Windows.Forms.PictureBox
    Friend WithEvents lblCityCode As System.Windows.Forms.Label
    Friend WithEvents txtCityCode As System.Windows.Forms.TextBox
    Friend WithEvents lblCityName As System.Windows.Forms.Label
    Friend WithEvents txtCityName As System.Windows.Forms.TextBox
    Friend WithEvents chkCityCode As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbCity As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCountry As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRegion As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents cmbCountriesFromFile As System.Windows.Forms.ComboBox
    Friend WithEvents lblLocCaption As System.Windows.Forms.Label
    Friend WithEvents cmbCitiesFromFile As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
