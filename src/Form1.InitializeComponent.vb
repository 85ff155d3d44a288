Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports Microsoft.WindowsCE.Forms
Imports Microsoft.Win32
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.mnuHome = New System.Windows.Forms.MenuItem()
        Me.mnu = New System.Windows.Forms.MenuItem()
        Me.mnuSave = New System.Windows.Forms.MenuItem()
        Me.mnuDiscard = New System.Windows.Forms.MenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpCube = New System.Windows.Forms.TabPage()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.pbMenuAbout = New System.Windows.Forms.PictureBox()
        Me.pbMenuWeather = New System.Windows.Forms.PictureBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.pbCubeAnimPreview = New System.Windows.Forms.PictureBox()
        Me.lblCubeC0 = New System.Windows.Forms.Label()
        Me.lblCubeB0 = New System.Windows.Forms.Label()
        Me.lblCubeA0 = New System.Windows.Forms.Label()
        Me.pbCubeC0 = New System.Windows.Forms.PictureBox()
        Me.pbCubeB0 = New System.Windows.Forms.PictureBox()
        Me.pbCubeA0 = New System.Windows.Forms.PictureBox()
        Me.txtSpoolInfo = New System.Windows.Forms.TextBox()
        Me.tpQuickDial = New System.Windows.Forms.TabPage()
        Me.btnQDClearcontacts = New System.Windows.Forms.Button()
        Me.btnQDviewcontact = New System.Windows.Forms.Button()
        Me.lblQDcontactmobiletelephonenumber = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.btnQDDeletecontact = New System.Windows.Forms.Button()
        Me.lblQDcontactName = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.pbQDselectedContact = New System.Windows.Forms.PictureBox()
        Me.pbQDicon = New System.Windows.Forms.PictureBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.tpMedia = New System.Windows.Forms.TabPage()
        Me.cmbApp1 = New System.Windows.Forms.ComboBox()
        Me.cmbMHiconStatus = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.pbMHiconPressed = New System.Windows.Forms.PictureBox()
        Me.pbMHicon = New System.Windows.Forms.PictureBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtMHname = New System.Windows.Forms.TextBox()
        Me.btnMHAppOpen = New System.Windows.Forms.Button()
        Me.txtMHparams = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtMHpath = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.pbHubIcon = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tpAPLauncher = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbSelectedAPLauncher = New System.Windows.Forms.ComboBox()
        Me.llAddRemoveLaunchers = New System.Windows.Forms.LinkLabel()
        Me.llLayout = New System.Windows.Forms.LinkLabel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.pbALicon = New System.Windows.Forms.PictureBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pbIconPressed = New System.Windows.Forms.PictureBox()
        Me.pbIcon = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLAName = New System.Windows.Forms.TextBox()
        Me.btnLAopen = New System.Windows.Forms.Button()
        Me.txtLAparams = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLApath = New System.Windows.Forms.TextBox()
        Me.tpAnim = New System.Windows.Forms.TabPage()
        Me.cmbCubeAnimationType = New System.Windows.Forms.ComboBox()
        Me.btnDeactiveCubeAnim = New System.Windows.Forms.Button()
        Me.pbAnimIcon = New System.Windows.Forms.PictureBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.pbLargeCubeAnimPreview = New System.Windows.Forms.PictureBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.btnPreviewAnimation = New System.Windows.Forms.Button()
        Me.btnBackupCubeFiles = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnWriteCubeAnim = New System.Windows.Forms.Button()
        Me.tpWeather = New System.Windows.Forms.TabPage()
        Me.cmbCelsius = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtWeatherLocation = New System.Windows.Forms.TextBox()
        Me.btnLocation = New System.Windows.Forms.Button()
        Me.txtWeatherLocationCode = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkWeatherDLroam = New System.Windows.Forms.CheckBox()
        Me.chkWeatherDL = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tpAbout = New System.Windows.Forms.TabPage()
        Me.lblDevice = New System.Windows.Forms.Label()
        Me.lblExpires = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnDefaults = New System.Windows.Forms.Button()
        Me.llBeer = New System.Windows.Forms.LinkLabel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.llThread = New System.Windows.Forms.LinkLabel()
        Me.txtAbout = New System.Windows.Forms.TextBox()
        Me.tpAdvanced = New System.Windows.Forms.TabPage()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.btnRevertAdvanced = New System.Windows.Forms.Button()
        Me.btnCommitAdvanced = New System.Windows.Forms.Button()
        Me.txtSettingValue = New System.Windows.Forms.TextBox()
        Me.lblSettingInfo = New System.Windows.Forms.Label()
        Me.lbAdvancedSettings = New System.Windows.Forms.ListBox()
        Me.ipSip = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.timHomeAnim = New System.Windows.Forms.Timer()
        Me.TabControl1.SuspendLayout()
        Me.tpCube.SuspendLayout()
        Me.tpQuickDial.SuspendLayout()
        Me.tpMedia.SuspendLayout()
        Me.tpAPLauncher.SuspendLayout()
        Me.tpAnim.SuspendLayout()
        Me.tpWeather.SuspendLayout()
        Me.tpAbout.SuspendLayout()
        Me.tpAdvanced.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuHome)
        Me.mainMenu1.MenuItems.Add(Me.mnu)
        '
        'mnuHome
        '
        Me.mnuHome.Text = ""
        '
        'mnu
        '
        Me.mnu.MenuItems.Add(Me.mnuSave)
        Me.mnu.MenuItems.Add(Me.mnuDiscard)
        Me.mnu.Text = "Menu"
        '
        'mnuSave
        '
        Me.mnuSave.Text = "Save Changes"
        '
        'mnuDiscard
        '
        Me.mnuDiscard.Text = "Discard"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpCube)
        Me.TabControl1.Controls.Add(Me.tpQuickDial)
        Me.TabControl1.Controls.Add(Me.tpMedia)
        Me.TabControl1.Controls.Add(Me.tpAPLauncher)
        Me.TabControl1.Controls.Add(Me.tpAnim)
        Me.TabControl1.Controls.Add(Me.tpWeather)
        Me.TabControl1.Controls.Add(Me.tpAbout)
        Me.TabControl1.Controls.Add(Me.tpAdvanced)
        Me.TabControl1.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 268)
        Me.TabControl1.TabIndex = 1
        '
        'tpCube
        '
        Me.tpCube.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tpCube.Controls.Add(Me.Label29)
        Me.tpCube.Controls.Add(Me.Label28)
        Me.tpCube.Controls.Add(Me.Label27)
        Me.tpCube.Controls.Add(Me.pbMenuAbout)
        Me.tpCube.Controls.Add(Me.pbMenuWeather)
        Me.tpCube.Controls.Add(Me.Label24)
        Me.tpCube.Controls.Add(Me.Label23)
        Me.tpCube.Controls.Add(Me.Label22)
        Me.tpCube.Controls.Add(Me.Label21)
        Me.tpCube.Controls.Add(Me.Label20)
        Me.tpCube.Controls.Add(Me.pbCubeAnimPreview)
        Me.tpCube.Controls.Add(Me.lblCubeC0)
        Me.tpCube.Controls.Add(Me.lblCubeB0)
        Me.tpCube.Controls.Add(Me.lblCubeA0)
        Me.tpCube.Controls.Add(Me.pbCubeC0)
        Me.tpCube.Controls.Add(Me.pbCubeB0)
        Me.tpCube.Controls.Add(Me.pbCubeA0)
        Me.tpCube.Controls.Add(Me.txtSpoolInfo)
        Me.tpCube.Location = New System.Drawing.Point(0, 0)
        Me.tpCube.Name = "tpCube"
        Me.tpCube.Size = New System.Drawing.Size(240, 246)
        Me.tpCube.Text = "Home"
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label29.Location = New System.Drawing.Point(155, 234)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(55, 19)
        Me.Label29.Text = "Anim"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label28.Location = New System.Drawing.Point(89, 234)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(55, 19)
        Me.Label28.Text = "About"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label27.Location = New System.Drawing.Point(23, 234)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(55, 19)
        Me.Label27.Text = "Weather"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pbMenuAbout
        '
        Me.pbMenuAbout.BackColor = System.Drawing.Color.Silver
        Me.pbMenuAbout.Image = CType(resources.GetObject("pbMenuAbout.Image"), System.Drawing.Image)
        Me.pbMenuAbout.Location = New System.Drawing.Point(89, 158)
        Me.pbMenuAbout.Name = "pbMenuAbout"
        Me.pbMenuAbout.Size = New System.Drawing.Size(55, 73)
        Me.pbMenuAbout.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbMenuWeather
        '
        Me.pbMenuWeather.BackColor = System.Drawing.Color.Silver
        Me.pbMenuWeather.Image = CType(resources.GetObject("pbMenuWeather.Image"), System.Drawing.Image)
        Me.pbMenuWeather.Location = New System.Drawing.Point(23, 158)
        Me.pbMenuWeather.Name = "pbMenuWeather"
        Me.pbMenuWeather.Size = New System.Drawing.Size(55, 73)
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label24.Location = New System.Drawing.Point(150, 136)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(73, 19)
        Me.Label24.Text = "APLaunchers"
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label23.Location = New System.Drawing.Point(89, 136)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(55, 19)
        Me.Label23.Text = "Media Hub"
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label22.Location = New System.Drawing.Point(23, 136)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(55, 19)
        Me.Label22.Text = "QuickDial"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label21.Location = New System.Drawing.Point(7, 27)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(216, 31)
        Me.Label21.Text = "Welcome to Touch Settings, please tap on a section to view / modify:"
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label20.Location = New System.Drawing.Point(7, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(125, 20)
        Me.Label20.Text = "Welcome"
        '
        'pbCubeAnimPreview
        '
        Me.pbCubeAnimPreview.BackColor = System.Drawing.Color.Black
        Me.pbCubeAnimPreview.Location = New System.Drawing.Point(155, 158)
        Me.pbCubeAnimPreview.Name = "pbCubeAnimPreview"
        Me.pbCubeAnimPreview.Size = New System.Drawing.Size(55, 73)
        Me.pbCubeAnimPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblCubeC0
        '
        Me.lblCubeC0.BackColor = System.Drawing.Color.Silver
        Me.lblCubeC0.Font = New System.Drawing.Font("Tahoma", 26.0!, System.Drawing.FontStyle.Bold)
        Me.lblCubeC0.ForeColor = System.Drawing.Color.Gray
        Me.lblCubeC0.Location = New System.Drawing.Point(155, 75)
        Me.lblCubeC0.Name = "lblCubeC0"
        Me.lblCubeC0.Size = New System.Drawing.Size(55, 45)
        Me.lblCubeC0.Text = "3"
        Me.lblCubeC0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCubeB0
        '
        Me.lblCubeB0.BackColor = System.Drawing.Color.Silver
        Me.lblCubeB0.Font = New System.Drawing.Font("Tahoma", 26.0!, System.Drawing.FontStyle.Bold)
        Me.lblCubeB0.ForeColor = System.Drawing.Color.Gray
        Me.lblCubeB0.Location = New System.Drawing.Point(89, 75)
        Me.lblCubeB0.Name = "lblCubeB0"
        Me.lblCubeB0.Size = New System.Drawing.Size(55, 45)
        Me.lblCubeB0.Text = "2"
        Me.lblCubeB0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCubeA0
        '
        Me.lblCubeA0.BackColor = System.Drawing.Color.Silver
        Me.lblCubeA0.Font = New System.Drawing.Font("Tahoma", 26.0!, System.Drawing.FontStyle.Bold)
        Me.lblCubeA0.ForeColor = System.Drawing.Color.Gray
        Me.lblCubeA0.Location = New System.Drawing.Point(23, 75)
        Me.lblCubeA0.Name = "lblCubeA0"
        Me.lblCubeA0.Size = New System.Drawing.Size(55, 45)
        Me.lblCubeA0.Text = "1"
        Me.lblCubeA0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pbCubeC0
        '
        Me.pbCubeC0.BackColor = System.Drawing.Color.Silver
        Me.pbCubeC0.Location = New System.Drawing.Point(155, 60)
        Me.pbCubeC0.Name = "pbCubeC0"
        Me.pbCubeC0.Size = New System.Drawing.Size(55, 73)
        Me.pbCubeC0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbCubeB0
        '
        Me.pbCubeB0.BackColor = System.Drawing.Color.Silver
        Me.pbCubeB0.Location = New System.Drawing.Point(89, 60)
        Me.pbCubeB0.Name = "pbCubeB0"
        Me.pbCubeB0.Size = New System.Drawing.Size(55, 73)
        Me.pbCubeB0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbCubeA0
        '
        Me.pbCubeA0.BackColor = System.Drawing.Color.Silver
        Me.pbCubeA0.Location = New System.Drawing.Point(23, 60)
        Me.pbCubeA0.Name = "pbCubeA0"
        Me.pbCubeA0.Size = New System.Drawing.Size(55, 73)
        Me.pbCubeA0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'txtSpoolInfo
        '
        Me.txtSpoolInfo.BackColor = System.Drawing.SystemColors.Info
        Me.txtSpoolInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtSpoolInfo.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.txtSpoolInfo.Location = New System.Drawing.Point(39, 75)
        Me.txtSpoolInfo.Multiline = True
        Me.txtSpoolInfo.Name = "txtSpoolInfo"
        Me.txtSpoolInfo.Size = New System.Drawing.Size(163, 108)
        Me.txtSpoolInfo.TabIndex = 33
        '
        'tpQuickDial
        '
        Me.tpQuickDial.Controls.Add(Me.btnQDClearcontacts)
        Me.tpQuickDial.Controls.Add(Me.btnQDviewcontact)
        Me.tpQuickDial.Controls.Add(Me.lblQDcontactmobiletelephonenumber)
        Me.tpQuickDial.Controls.Add(Me.Label33)
        Me.tpQuickDial.Controls.Add(Me.Label31)
        Me.tpQuickDial.Controls.Add(Me.btnQDDeletecontact)
        Me.tpQuickDial.Controls.Add(Me.lblQDcontactName)
        Me.tpQuickDial.Controls.Add(Me.Label30)
        Me.tpQuickDial.Controls.Add(Me.pbQDselectedContact)
        Me.tpQuickDial.Controls.Add(Me.pbQDicon)
        Me.tpQuickDial.Controls.Add(Me.Label26)
        Me.tpQuickDial.Location = New System.Drawing.Point(0, 0)
        Me.tpQuickDial.Name = "tpQuickDial"
        Me.tpQuickDial.Size = New System.Drawing.Size(232, 244)
        Me.tpQuickDial.Text = "QuickDial"
        '
        'btnQDClearcontacts
        '
        Me.btnQDClearcontacts.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnQDClearcontacts.Location = New System.Drawing.Point(53, 216)
        Me.btnQDClearcontacts.Name = "btnQDClearcontacts"
        Me.btnQDClearcontacts.Size = New System.Drawing.Size(137, 18)
        Me.btnQDClearcontacts.TabIndex = 21
        Me.btnQDClearcontacts.Text = "Clear QuickDial Contacts"
        '
        'btnQDviewcontact
        '
        Me.btnQDviewcontact.Enabled = False
        Me.btnQDviewcontact.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnQDviewcontact.Location = New System.Drawing.Point(96, 182)
        Me.btnQDviewcontact.Name = "btnQDviewcontact"
        Me.btnQDviewcontact.Size = New System.Drawing.Size(60, 18)
        Me.btnQDviewcontact.TabIndex = 12
        Me.btnQDviewcontact.Text = "View"
        '
        'lblQDcontactmobiletelephonenumber
        '
        Me.lblQDcontactmobiletelephonenumber.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblQDcontactmobiletelephonenumber.Location = New System.Drawing.Point(96, 164)
        Me.lblQDcontactmobiletelephonenumber.Name = "lblQDcontactmobiletelephonenumber"
        Me.lblQDcontactmobiletelephonenumber.Size = New System.Drawing.Size(137, 14)
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label33.Location = New System.Drawing.Point(96, 150)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(81, 14)
        Me.Label33.Text = "Telephone (m):"
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label31.Location = New System.Drawing.Point(7, 35)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(152, 42)
        Me.Label31.Text = "Tap on a contact picture to the right of this message to view details."
        '
        'btnQDDeletecontact
        '
        Me.btnQDDeletecontact.Enabled = False
        Me.btnQDDeletecontact.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnQDDeletecontact.Location = New System.Drawing.Point(163, 182)
        Me.btnQDDeletecontact.Name = "btnQDDeletecontact"
        Me.btnQDDeletecontact.Size = New System.Drawing.Size(70, 18)
        Me.btnQDDeletecontact.TabIndex = 6
        Me.btnQDDeletecontact.Text = "Delete"
        '
        'lblQDcontactName
        '
        Me.lblQDcontactName.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblQDcontactName.Location = New System.Drawing.Point(96, 127)
        Me.lblQDcontactName.Name = "lblQDcontactName"
        Me.lblQDcontactName.Size = New System.Drawing.Size(137, 14)
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label30.Location = New System.Drawing.Point(96, 113)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(44, 14)
        Me.Label30.Text = "Name:"
        '
        'pbQDselectedContact
        '
        Me.pbQDselectedContact.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pbQDselectedContact.Location = New System.Drawing.Point(7, 113)
        Me.pbQDselectedContact.Name = "pbQDselectedContact"
        Me.pbQDselectedContact.Size = New System.Drawing.Size(83, 87)
        Me.pbQDselectedContact.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbQDicon
        '
        Me.pbQDicon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbQDicon.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pbQDicon.Location = New System.Drawing.Point(157, 7)
        Me.pbQDicon.Name = "pbQDicon"
        Me.pbQDicon.Size = New System.Drawing.Size(60, 80)
        Me.pbQDicon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label26.Location = New System.Drawing.Point(7, 7)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(100, 20)
        Me.Label26.Text = "Quick Dialer"
        '
        'tpMedia
        '
        Me.tpMedia.AutoScroll = True
        Me.tpMedia.Controls.Add(Me.cmbApp1)
        Me.tpMedia.Controls.Add(Me.cmbMHiconStatus)
        Me.tpMedia.Controls.Add(Me.Label40)
        Me.tpMedia.Controls.Add(Me.Label41)
        Me.tpMedia.Controls.Add(Me.Label42)
        Me.tpMedia.Controls.Add(Me.pbMHiconPressed)
        Me.tpMedia.Controls.Add(Me.pbMHicon)
        Me.tpMedia.Controls.Add(Me.Label43)
        Me.tpMedia.Controls.Add(Me.txtMHname)
        Me.tpMedia.Controls.Add(Me.btnMHAppOpen)
        Me.tpMedia.Controls.Add(Me.txtMHparams)
        Me.tpMedia.Controls.Add(Me.Label44)
        Me.tpMedia.Controls.Add(Me.Label45)
        Me.tpMedia.Controls.Add(Me.txtMHpath)
        Me.tpMedia.Controls.Add(Me.Label46)
        Me.tpMedia.Controls.Add(Me.Label38)
        Me.tpMedia.Controls.Add(Me.pbHubIcon)
        Me.tpMedia.Controls.Add(Me.Label11)
        Me.tpMedia.Controls.Add(Me.Label4)
        Me.tpMedia.Location = New System.Drawing.Point(0, 0)
        Me.tpMedia.Name = "tpMedia"
        Me.tpMedia.Size = New System.Drawing.Size(232, 244)
        Me.tpMedia.Text = "MediaHub"
        '
        'cmbApp1
        '
        Me.cmbApp1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmbApp1.Items.Add("Default Player")
        Me.cmbApp1.Items.Add("Windows Media Player")
        Me.cmbApp1.Items.Add("Custom")
        Me.cmbApp1.Location = New System.Drawing.Point(55, 114)
        Me.cmbApp1.Name = "cmbApp1"
        Me.cmbApp1.Size = New System.Drawing.Size(172, 20)
        Me.cmbApp1.TabIndex = 155
        '
        'cmbMHiconStatus
        '
        Me.cmbMHiconStatus.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmbMHiconStatus.Items.Add("Default")
        Me.cmbMHiconStatus.Items.Add("Playing")
        Me.cmbMHiconStatus.Location = New System.Drawing.Point(144, 192)
        Me.cmbMHiconStatus.Name = "cmbMHiconStatus"
        Me.cmbMHiconStatus.Size = New System.Drawing.Size(83, 20)
        Me.cmbMHiconStatus.TabIndex = 140
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(7, 94)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(44, 18)
        Me.Label40.Text = "Name:"
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Black
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label41.ForeColor = System.Drawing.Color.White
        Me.Label41.Location = New System.Drawing.Point(97, 235)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(41, 11)
        Me.Label41.Text = "Pressed"
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Black
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label42.ForeColor = System.Drawing.Color.White
        Me.Label42.Location = New System.Drawing.Point(97, 206)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(41, 11)
        Me.Label42.Text = "Normal"
        '
        'pbMHiconPressed
        '
        Me.pbMHiconPressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pbMHiconPressed.Location = New System.Drawing.Point(55, 219)
        Me.pbMHiconPressed.Name = "pbMHiconPressed"
        Me.pbMHiconPressed.Size = New System.Drawing.Size(83, 27)
        Me.pbMHiconPressed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbMHicon
        '
        Me.pbMHicon.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pbMHicon.Location = New System.Drawing.Point(55, 190)
        Me.pbMHicon.Name = "pbMHicon"
        Me.pbMHicon.Size = New System.Drawing.Size(83, 27)
        Me.pbMHicon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(7, 192)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(42, 16)
        Me.Label43.Text = "Icons:"
        '
        'txtMHname
        '
        Me.txtMHname.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtMHname.Location = New System.Drawing.Point(55, 93)
        Me.txtMHname.Name = "txtMHname"
        Me.txtMHname.Size = New System.Drawing.Size(172, 19)
        Me.txtMHname.TabIndex = 130
        '
        'btnMHAppOpen
        '
        Me.btnMHAppOpen.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnMHAppOpen.Location = New System.Drawing.Point(210, 137)
        Me.btnMHAppOpen.Name = "btnMHAppOpen"
        Me.btnMHAppOpen.Size = New System.Drawing.Size(17, 19)
        Me.btnMHAppOpen.TabIndex = 129
        Me.btnMHAppOpen.Text = ".."
        '
        'txtMHparams
        '
        Me.txtMHparams.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtMHparams.Location = New System.Drawing.Point(55, 164)
        Me.txtMHparams.Name = "txtMHparams"
        Me.txtMHparams.Size = New System.Drawing.Size(172, 19)
        Me.txtMHparams.TabIndex = 128
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(7, 165)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(55, 18)
        Me.Label44.Text = "Params:"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(7, 138)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(44, 18)
        Me.Label45.Text = "App:"
        '
        'txtMHpath
        '
        Me.txtMHpath.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtMHpath.Location = New System.Drawing.Point(55, 137)
        Me.txtMHpath.Name = "txtMHpath"
        Me.txtMHpath.Size = New System.Drawing.Size(149, 19)
        Me.txtMHpath.TabIndex = 127
        '
        'Label46
        '
        Me.Label46.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label46.Location = New System.Drawing.Point(138, 230)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(76, 16)
        Me.Label46.Text = "Tap to change"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label38.Location = New System.Drawing.Point(7, 35)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(152, 39)
        Me.Label38.Text = "Tap on an icon to the right to change it."
        '
        'pbHubIcon
        '
        Me.pbHubIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHubIcon.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pbHubIcon.Location = New System.Drawing.Point(154, 7)
        Me.pbHubIcon.Name = "pbHubIcon"
        Me.pbHubIcon.Size = New System.Drawing.Size(60, 80)
        Me.pbHubIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(7, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 20)
        Me.Label11.Text = "Media Hub"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Location = New System.Drawing.Point(147, 168)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 18)
        Me.Label4.Text = "Params:"
        '
        'tpAPLauncher
        '
        Me.tpAPLauncher.AutoScroll = True
        Me.tpAPLauncher.Controls.Add(Me.Label10)
        Me.tpAPLauncher.Controls.Add(Me.cmbSelectedAPLauncher)
        Me.tpAPLauncher.Controls.Add(Me.llAddRemoveLaunchers)
        Me.tpAPLauncher.Controls.Add(Me.llLayout)
        Me.tpAPLauncher.Controls.Add(Me.Label39)
        Me.tpAPLauncher.Controls.Add(Me.pbALicon)
        Me.tpAPLauncher.Controls.Add(Me.Label37)
        Me.tpAPLauncher.Controls.Add(Me.Label36)
        Me.tpAPLauncher.Controls.Add(Me.Label32)
        Me.tpAPLauncher.Controls.Add(Me.Label8)
        Me.tpAPLauncher.Controls.Add(Me.pbIconPressed)
        Me.tpAPLauncher.Controls.Add(Me.pbIcon)
        Me.tpAPLauncher.Controls.Add(Me.Label7)
        Me.tpAPLauncher.Controls.Add(Me.txtLAName)
        Me.tpAPLauncher.Controls.Add(Me.btnLAopen)
        Me.tpAPLauncher.Controls.Add(Me.txtLAparams)
        Me.tpAPLauncher.Controls.Add(Me.Label1)
        Me.tpAPLauncher.Controls.Add(Me.Label2)
        Me.tpAPLauncher.Controls.Add(Me.txtLApath)
        Me.tpAPLauncher.Location = New System.Drawing.Point(0, 0)
        Me.tpAPLauncher.Name = "tpAPLauncher"
        Me.tpAPLauncher.Size = New System.Drawing.Size(232, 244)
        Me.tpAPLauncher.Text = "APLauncher"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label10.Location = New System.Drawing.Point(142, 228)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 16)
        Me.Label10.Text = "Tap to change"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbSelectedAPLauncher
        '
        Me.cmbSelectedAPLauncher.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.cmbSelectedAPLauncher.Location = New System.Drawing.Point(7, 68)
        Me.cmbSelectedAPLauncher.Name = "cmbSelectedAPLauncher"
        Me.cmbSelectedAPLauncher.Size = New System.Drawing.Size(149, 19)
        Me.cmbSelectedAPLauncher.TabIndex = 109
        '
        'llAddRemoveLaunchers
        '
        Me.llAddRemoveLaunchers.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Underline)
        Me.llAddRemoveLaunchers.Location = New System.Drawing.Point(55, 87)
        Me.llAddRemoveLaunchers.Name = "llAddRemoveLaunchers"
        Me.llAddRemoveLaunchers.Size = New System.Drawing.Size(104, 22)
        Me.llAddRemoveLaunchers.TabIndex = 134
        Me.llAddRemoveLaunchers.Text = "Add/Remove"
        Me.llAddRemoveLaunchers.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'llLayout
        '
        Me.llLayout.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Underline)
        Me.llLayout.Location = New System.Drawing.Point(176, 90)
        Me.llLayout.Name = "llLayout"
        Me.llLayout.Size = New System.Drawing.Size(51, 22)
        Me.llLayout.TabIndex = 121
        Me.llLayout.Text = "Layout"
        Me.llLayout.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(7, 113)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(44, 18)
        Me.Label39.Text = "Name:"
        '
        'pbALicon
        '
        Me.pbALicon.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pbALicon.Location = New System.Drawing.Point(167, 7)
        Me.pbALicon.Name = "pbALicon"
        Me.pbALicon.Size = New System.Drawing.Size(60, 80)
        Me.pbALicon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label37.Location = New System.Drawing.Point(106, 234)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(43, 11)
        Me.Label37.Text = "Pressed"
        '
        'Label36
        '
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label36.Location = New System.Drawing.Point(55, 234)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(43, 11)
        Me.Label36.Text = "Normal"
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label32.Location = New System.Drawing.Point(7, 35)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(152, 29)
        Me.Label32.Text = "Tap on an icon to the right to change it."
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(7, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(109, 20)
        Me.Label8.Text = "App Launchers"
        '
        'pbIconPressed
        '
        Me.pbIconPressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pbIconPressed.Location = New System.Drawing.Point(106, 192)
        Me.pbIconPressed.Name = "pbIconPressed"
        Me.pbIconPressed.Size = New System.Drawing.Size(45, 40)
        Me.pbIconPressed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbIcon
        '
        Me.pbIcon.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pbIcon.Location = New System.Drawing.Point(55, 192)
        Me.pbIcon.Name = "pbIcon"
        Me.pbIcon.Size = New System.Drawing.Size(45, 40)
        Me.pbIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(7, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 16)
        Me.Label7.Text = "Icons:"
        '
        'txtLAName
        '
        Me.txtLAName.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtLAName.Location = New System.Drawing.Point(55, 112)
        Me.txtLAName.Name = "txtLAName"
        Me.txtLAName.Size = New System.Drawing.Size(172, 19)
        Me.txtLAName.TabIndex = 105
        '
        'btnLAopen
        '
        Me.btnLAopen.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnLAopen.Location = New System.Drawing.Point(210, 137)
        Me.btnLAopen.Name = "btnLAopen"
        Me.btnLAopen.Size = New System.Drawing.Size(17, 19)
        Me.btnLAopen.TabIndex = 104
        Me.btnLAopen.Text = ".."
        '
        'txtLAparams
        '
        Me.txtLAparams.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtLAparams.Location = New System.Drawing.Point(55, 164)
        Me.txtLAparams.Name = "txtLAparams"
        Me.txtLAparams.Size = New System.Drawing.Size(172, 19)
        Me.txtLAparams.TabIndex = 103
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 165)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 18)
        Me.Label1.Text = "Params:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 138)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 18)
        Me.Label2.Text = "App:"
        '
        'txtLApath
        '
        Me.txtLApath.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtLApath.Location = New System.Drawing.Point(55, 137)
        Me.txtLApath.Name = "txtLApath"
        Me.txtLApath.Size = New System.Drawing.Size(149, 19)
        Me.txtLApath.TabIndex = 102
        '
        'tpAnim
        '
        Me.tpAnim.Controls.Add(Me.cmbCubeAnimationType)
        Me.tpAnim.Controls.Add(Me.btnDeactiveCubeAnim)
        Me.tpAnim.Controls.Add(Me.pbAnimIcon)
        Me.tpAnim.Controls.Add(Me.Label34)
        Me.tpAnim.Controls.Add(Me.pbLargeCubeAnimPreview)
        Me.tpAnim.Controls.Add(Me.Label25)
        Me.tpAnim.Controls.Add(Me.btnPreviewAnimation)
        Me.tpAnim.Controls.Add(Me.btnBackupCubeFiles)
        Me.tpAnim.Controls.Add(Me.Label19)
        Me.tpAnim.Controls.Add(Me.btnWriteCubeAnim)
        Me.tpAnim.Location = New System.Drawing.Point(0, 0)
        Me.tpAnim.Name = "tpAnim"
        Me.tpAnim.Size = New System.Drawing.Size(232, 244)
        Me.tpAnim.Text = "Anim"
        '
        'cmbCubeAnimationType
        '
        Me.cmbCubeAnimationType.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.cmbCubeAnimationType.Items.Add("3D Cube (default)")
        Me.cmbCubeAnimationType.Items.Add("2D Slide")
        Me.cmbCubeAnimationType.Location = New System.Drawing.Point(90, 80)
        Me.cmbCubeAnimationType.Name = "cmbCubeAnimationType"
        Me.cmbCubeAnimationType.Size = New System.Drawing.Size(143, 19)
        Me.cmbCubeAnimationType.TabIndex = 20
        '
        'btnDeactiveCubeAnim
        '
        Me.btnDeactiveCubeAnim.Enabled = False
        Me.btnDeactiveCubeAnim.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnDeactiveCubeAnim.Location = New System.Drawing.Point(7, 182)
        Me.btnDeactiveCubeAnim.Name = "btnDeactiveCubeAnim"
        Me.btnDeactiveCubeAnim.Size = New System.Drawing.Size(108, 18)
        Me.btnDeactiveCubeAnim.TabIndex = 24
        Me.btnDeactiveCubeAnim.Text = "DeActivate"
        '
        'pbAnimIcon
        '
        Me.pbAnimIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbAnimIcon.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pbAnimIcon.Location = New System.Drawing.Point(185, 5)
        Me.pbAnimIcon.Name = "pbAnimIcon"
        Me.pbAnimIcon.Size = New System.Drawing.Size(40, 53)
        Me.pbAnimIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label34.Location = New System.Drawing.Point(7, 35)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(180, 42)
        Me.Label34.Text = "Choose an animation type and click to change your cube animation."
        '
        'pbLargeCubeAnimPreview
        '
        Me.pbLargeCubeAnimPreview.BackColor = System.Drawing.Color.Silver
        Me.pbLargeCubeAnimPreview.Location = New System.Drawing.Point(133, 110)
        Me.pbLargeCubeAnimPreview.Name = "pbLargeCubeAnimPreview"
        Me.pbLargeCubeAnimPreview.Size = New System.Drawing.Size(100, 133)
        Me.pbLargeCubeAnimPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label25.Location = New System.Drawing.Point(7, 7)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(148, 20)
        Me.Label25.Text = "Cube Animation"
        '
        'btnPreviewAnimation
        '
        Me.btnPreviewAnimation.Enabled = False
        Me.btnPreviewAnimation.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnPreviewAnimation.Location = New System.Drawing.Point(7, 134)
        Me.btnPreviewAnimation.Name = "btnPreviewAnimation"
        Me.btnPreviewAnimation.Size = New System.Drawing.Size(108, 18)
        Me.btnPreviewAnimation.TabIndex = 22
        Me.btnPreviewAnimation.Text = "Preview"
        '
        'btnBackupCubeFiles
        '
        Me.btnBackupCubeFiles.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnBackupCubeFiles.Location = New System.Drawing.Point(7, 220)
        Me.btnBackupCubeFiles.Name = "btnBackupCubeFiles"
        Me.btnBackupCubeFiles.Size = New System.Drawing.Size(108, 23)
        Me.btnBackupCubeFiles.TabIndex = 21
        Me.btnBackupCubeFiles.Text = "Backup / Restore..."
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label19.Location = New System.Drawing.Point(7, 84)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(88, 20)
        Me.Label19.Text = "Animation Type:"
        '
        'btnWriteCubeAnim
        '
        Me.btnWriteCubeAnim.Enabled = False
        Me.btnWriteCubeAnim.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnWriteCubeAnim.Location = New System.Drawing.Point(7, 158)
        Me.btnWriteCubeAnim.Name = "btnWriteCubeAnim"
        Me.btnWriteCubeAnim.Size = New System.Drawing.Size(108, 18)
        Me.btnWriteCubeAnim.TabIndex = 19
        Me.btnWriteCubeAnim.Text = "Activate"
        '
        'tpWeather
        '
        Me.tpWeather.AutoScroll = True
        Me.tpWeather.Controls.Add(Me.cmbCelsius)
        Me.tpWeather.Controls.Add(Me.Label18)
        Me.tpWeather.Controls.Add(Me.txtWeatherLocation)
        Me.tpWeather.Controls.Add(Me.btnLocation)
        Me.tpWeather.Controls.Add(Me.txtWeatherLocationCode)
        Me.tpWeather.Controls.Add(Me.Label15)
        Me.tpWeather.Controls.Add(Me.chkWeatherDLroam)
        Me.tpWeather.Controls.Add(Me.chkWeatherDL)
        Me.tpWeather.Controls.Add(Me.PictureBox1)
        Me.tpWeather.Controls.Add(Me.Label9)
        Me.tpWeather.Location = New System.Drawing.Point(0, 0)
        Me.tpWeather.Name = "tpWeather"
        Me.tpWeather.Size = New System.Drawing.Size(232, 244)
        Me.tpWeather.Text = "Weather"
        '
        'cmbCelsius
        '
        Me.cmbCelsius.Items.Add("Fahrenheit")
        Me.cmbCelsius.Items.Add("Celsius")
        Me.cmbCelsius.Location = New System.Drawing.Point(8, 76)
        Me.cmbCelsius.Name = "cmbCelsius"
        Me.cmbCelsius.Size = New System.Drawing.Size(220, 22)
        Me.cmbCelsius.TabIndex = 6
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label18.Location = New System.Drawing.Point(8, 53)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(136, 20)
        Me.Label18.Text = "Display temperatures in:"
        '
        'txtWeatherLocation
        '
        Me.txtWeatherLocation.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtWeatherLocation.Location = New System.Drawing.Point(86, 173)
        Me.txtWeatherLocation.Name = "txtWeatherLocation"
        Me.txtWeatherLocation.Size = New System.Drawing.Size(142, 19)
        Me.txtWeatherLocation.TabIndex = 18
        '
        'btnLocation
        '
        Me.btnLocation.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnLocation.Location = New System.Drawing.Point(156, 197)
        Me.btnLocation.Name = "btnLocation"
        Me.btnLocation.Size = New System.Drawing.Size(72, 20)
        Me.btnLocation.TabIndex = 14
        Me.btnLocation.Text = "Change"
        '
        'txtWeatherLocationCode
        '
        Me.txtWeatherLocationCode.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtWeatherLocationCode.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtWeatherLocationCode.ForeColor = System.Drawing.Color.Silver
        Me.txtWeatherLocationCode.Location = New System.Drawing.Point(8, 198)
        Me.txtWeatherLocationCode.Name = "txtWeatherLocationCode"
        Me.txtWeatherLocationCode.Size = New System.Drawing.Size(147, 19)
        Me.txtWeatherLocationCode.TabIndex = 10
        Me.txtWeatherLocationCode.Text = "WEATHER|CODE|001"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label15.Location = New System.Drawing.Point(7, 175)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 20)
        Me.Label15.Text = "Your Location:"
        '
        'chkWeatherDLroam
        '
        Me.chkWeatherDLroam.Enabled = False
        Me.chkWeatherDLroam.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.chkWeatherDLroam.Location = New System.Drawing.Point(32, 135)
        Me.chkWeatherDLroam.Name = "chkWeatherDLroam"
        Me.chkWeatherDLroam.Size = New System.Drawing.Size(190, 20)
        Me.chkWeatherDLroam.TabIndex = 5
        Me.chkWeatherDLroam.Text = "Download when roaming"
        '
        'chkWeatherDL
        '
        Me.chkWeatherDL.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.chkWeatherDL.Location = New System.Drawing.Point(8, 109)
        Me.chkWeatherDL.Name = "chkWeatherDL"
        Me.chkWeatherDL.Size = New System.Drawing.Size(214, 20)
        Me.chkWeatherDL.TabIndex = 4
        Me.chkWeatherDL.Text = "Download weather automatically"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(170, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 36)
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(7, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 20)
        Me.Label9.Text = "Weather"
        '
        'tpAbout
        '
        Me.tpAbout.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tpAbout.Controls.Add(Me.lblDevice)
        Me.tpAbout.Controls.Add(Me.lblExpires)
        Me.tpAbout.Controls.Add(Me.Label17)
        Me.tpAbout.Controls.Add(Me.Label16)
        Me.tpAbout.Controls.Add(Me.btnDefaults)
        Me.tpAbout.Controls.Add(Me.llBeer)
        Me.tpAbout.Controls.Add(Me.Label14)
        Me.tpAbout.Controls.Add(Me.llThread)
        Me.tpAbout.Controls.Add(Me.txtAbout)
        Me.tpAbout.Location = New System.Drawing.Point(0, 0)
        Me.tpAbout.Name = "tpAbout"
        Me.tpAbout.Size = New System.Drawing.Size(232, 244)
        Me.tpAbout.Text = "About"
        '
        'lblDevice
        '
        Me.lblDevice.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lblDevice.ForeColor = System.Drawing.Color.Black
        Me.lblDevice.Location = New System.Drawing.Point(9, 34)
        Me.lblDevice.Name = "lblDevice"
        Me.lblDevice.Size = New System.Drawing.Size(224, 13)
        Me.lblDevice.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblExpires
        '
        Me.lblExpires.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lblExpires.ForeColor = System.Drawing.Color.Maroon
        Me.lblExpires.Location = New System.Drawing.Point(7, 47)
        Me.lblExpires.Name = "lblExpires"
        Me.lblExpires.Size = New System.Drawing.Size(223, 13)
        Me.lblExpires.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label17.Location = New System.Drawing.Point(7, 127)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(225, 20)
        Me.Label17.Text = "Support Thread:"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label16.ForeColor = System.Drawing.Color.DimGray
        Me.Label16.Location = New System.Drawing.Point(7, 204)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(224, 17)
        Me.Label16.Text = "VJBrisk is from www.tooldev.example"
        '
        'btnDefaults
        '
        Me.btnDefaults.Enabled = False
        Me.btnDefaults.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnDefaults.Location = New System.Drawing.Point(124, 224)
        Me.btnDefaults.Name = "btnDefaults"
        Me.btnDefaults.Size = New System.Drawing.Size(113, 19)
        Me.btnDefaults.TabIndex = 68
        Me.btnDefaults.Text = "Restore Defaults"
        '
        'llBeer
        '
        Me.llBeer.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Underline)
        Me.llBeer.Location = New System.Drawing.Point(92, 89)
        Me.llBeer.Name = "llBeer"
        Me.llBeer.Size = New System.Drawing.Size(145, 20)
        Me.llBeer.TabIndex = 71
        Me.llBeer.Text = "www.makersite.example/buybeer"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label14.Location = New System.Drawing.Point(7, 75)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(225, 34)
        Me.Label14.Text = "If you found this program useful, please consider buying me a beer:"
        '
        'llThread
        '
        Me.llThread.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Underline)
        Me.llThread.Location = New System.Drawing.Point(7, 147)
        Me.llThread.Name = "llThread"
        Me.llThread.Size = New System.Drawing.Size(226, 41)
        Me.llThread.TabIndex = 69
        Me.llThread.Text = "http://forum.xda-developers.com/archive/index.php/t-320571.html"
        '
        'txtAbout
        '
        Me.txtAbout.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtAbout.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAbout.Enabled = False
        Me.txtAbout.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtAbout.Location = New System.Drawing.Point(9, 7)
        Me.txtAbout.Multiline = True
        Me.txtAbout.Name = "txtAbout"
        Me.txtAbout.Size = New System.Drawing.Size(224, 24)
        Me.txtAbout.TabIndex = 0
        Me.txtAbout.Text = "Touch Settings vX.X by Jordan K"
        Me.txtAbout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tpAdvanced
        '
        Me.tpAdvanced.Controls.Add(Me.Label35)
        Me.tpAdvanced.Controls.Add(Me.btnRevertAdvanced)
        Me.tpAdvanced.Controls.Add(Me.btnCommitAdvanced)
        Me.tpAdvanced.Controls.Add(Me.txtSettingValue)
        Me.tpAdvanced.Controls.Add(Me.lblSettingInfo)
        Me.tpAdvanced.Controls.Add(Me.lbAdvancedSettings)
        Me.tpAdvanced.Location = New System.Drawing.Point(0, 0)
        Me.tpAdvanced.Name = "tpAdvanced"
        Me.tpAdvanced.Size = New System.Drawing.Size(232, 244)
        Me.tpAdvanced.Text = "Advanced"
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label35.Location = New System.Drawing.Point(7, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(157, 20)
        Me.Label35.Text = "Advanced Settings"
        '
        'btnRevertAdvanced
        '
        Me.btnRevertAdvanced.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnRevertAdvanced.Location = New System.Drawing.Point(7, 221)
        Me.btnRevertAdvanced.Name = "btnRevertAdvanced"
        Me.btnRevertAdvanced.Size = New System.Drawing.Size(91, 22)
        Me.btnRevertAdvanced.TabIndex = 5
        Me.btnRevertAdvanced.Text = "Revert"
        '
        'btnCommitAdvanced
        '
        Me.btnCommitAdvanced.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnCommitAdvanced.Location = New System.Drawing.Point(142, 221)
        Me.btnCommitAdvanced.Name = "btnCommitAdvanced"
        Me.btnCommitAdvanced.Size = New System.Drawing.Size(91, 23)
        Me.btnCommitAdvanced.TabIndex = 4
        Me.btnCommitAdvanced.Text = "Save Changes"
        '
        'txtSettingValue
        '
        Me.txtSettingValue.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtSettingValue.Location = New System.Drawing.Point(7, 131)
        Me.txtSettingValue.Name = "txtSettingValue"
        Me.txtSettingValue.Size = New System.Drawing.Size(226, 19)
        Me.txtSettingValue.TabIndex = 2
        '
        'lblSettingInfo
        '
        Me.lblSettingInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSettingInfo.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lblSettingInfo.Location = New System.Drawing.Point(7, 153)
        Me.lblSettingInfo.Name = "lblSettingInfo"
        Me.lblSettingInfo.Size = New System.Drawing.Size(226, 63)
        Me.lblSettingInfo.Text = "Tap an advanced setting above then enter a new value in the text box."
        '
        'lbAdvancedSettings
        '
        Me.lbAdvancedSettings.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lbAdvancedSettings.Location = New System.Drawing.Point(7, 45)
        Me.lbAdvancedSettings.Name = "lbAdvancedSettings"
        Me.lbAdvancedSettings.Size = New System.Drawing.Size(226, 80)
        Me.lbAdvancedSettings.TabIndex = 0
        '
        'CheckBox1
        '
        Me.CheckBox1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CheckBox1.Location = New System.Drawing.Point(7, 68)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(214, 20)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "Download weather automatically"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Underline)
        Me.LinkLabel3.Location = New System.Drawing.Point(7, 201)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(211, 35)
        Me.LinkLabel3.TabIndex = 3
        Me.LinkLabel3.Text = "http://forum.xda-developers.com/showthread.php?t=319187"
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(54, 39)
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.Location = New System.Drawing.Point(7, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 20)
        Me.Label13.Text = "Weather"
        '
        'timHomeAnim
        '
        Me.timHomeAnim.Enabled = True
        Me.timHomeAnim.Interval = 1000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.TabControl1)
        Me.Menu = Me.mainMenu1
        Me.Name = "Form1"
        Me.Text = "Touch Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.tpCube.ResumeLayout(False)
        Me.tpQuickDial.ResumeLayout(False)
        Me.tpMedia.ResumeLayout(False)
        Me.tpAPLauncher.ResumeLayout(False)
        Me.tpAnim.ResumeLayout(False)
        Me.tpWeather.ResumeLayout(False)
        Me.tpAbout.ResumeLayout(False)
        Me.tpAdvanced.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
