' Implements the main settings form: a one-time startup sequence, file and icon pickers for the
' launcher, media hub and QuickDial tabs, and an animated three-faced cube on the home tab.
' Startup checks and loads registry settings and builds the cube faces before the form counts as
' initialised. Editing an icon sets a per-face dirty flag; the cube tab later rebuilds only the
' dirty, still-enabled faces, and a timer animates rotation between them. Save copies the
' on-screen items back before committing the registry entries, and both Save and Discard close the
' form.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Diagnostics.Process
Imports Microsoft.WindowsMobile.PocketOutlook
Imports TouchSettings.ProcessManager
Imports System.Collections

Partial Public Class Form1
  Inherits System.Windows.Forms.Form

  Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated


    ' Activated fires again whenever the form regains focus, so this runs once.
    ' formBeingInitialised also blocks re-entry while startup is still running, because spoolInfo
    ' calls Application.DoEvents and can let another Activated event in.
    If formInitialised = False And formBeingInitialised = False Then
      formBeingInitialised = True
      spoolInfo("Starting Up... v" & version)

      spoolInfo("Checking Executables")
      ' Each startup step has its own Try, so a failing step is reported and the following steps
      ' still run.
      Try
        patchOldMHM()

      Catch ex As Exception
        errorHandler(True, "Error : " & ex.Message, "", 5, ex)
      End Try

      spoolInfo("Checking Reg Keys")
      Try
        ' Registry keys are checked before they are configured for the device and shown in the
        ' GUI; the cube faces are built only after the GUI has its values.
        MySettings.verifyRegKeys()
      Catch ex As Exception
        errorHandler(True, "Error : " & ex.Message, "", 5, ex)
      End Try

      spoolInfo("Checking Device Type")
      Try
      Catch ex As Exception
        errorHandler(True, "Error : " & ex.Message, "", 5, ex)
      End Try

      spoolInfo("Loading Reg Keys")
      Try
        MySettings.configureRegKeysForDevice()
        spoolInfo("Loading GUI")
        displayRegistryEntries()
      Catch ex As Exception
        errorHandler(True, "Error : " & ex.Message, "", 5, ex)
      End Try


      spoolInfo("Getting Icons")
      sleepFor(2000)


      spoolInfo("Building Cube...")
      Try
        ' displayedCubeSides records whether the first build of the cube finished without an
        ' exception.
        displayCubeSides()
        displayedCubeSides = True
      Catch ex As Exception
        errorHandler(True, "Error : " & ex.Message, "", 5, ex)
        displayedCubeSides = False
      End Try

      'List of settings that have no UI.  If not present in Registry On local server, add them!
      advancedSettings = New ArrayList
      advancedSettings.Add(MySettings.TSdebugMode)
      advancedSettings.Add(MySettings.LeftRightFPS)
      advancedSettings.Add(MySettings.DownFPS)
      advancedSettings.Add(MySettings.UpFPS)
      advancedSettings.Add(MySettings.CubeHeight)
      advancedSettings.Add(MySettings.TSALIconPrefix)
      advancedSettings.Add(MySettings.TSMHMIconPrefix)
      ' The colour skin is listed only when it already has a non-empty value.
      If MySettings.ColorSkin.currentValue.ToString <> "" Then advancedSettings.Add(MySettings.ColorSkin)

      ' With extended animations 33 animation paths are listed, otherwise 18; indexes start at 1
      ' in both cases.
      If MySettings.BTextendedAnims = True Then
        'Load expanded list of Animations
        For intUi As Integer = 1 To 33
          advancedSettings.Add(MySettings.BTAnimPath(intUi))
        Next
      Else
        'List of settings that have no UI.  If not present in Registry On local server, add them!
        For intUi As Integer = 1 To 18
          advancedSettings.Add(MySettings.BTAnimPath(intUi))
        Next
      End If

      spoolInfo("Ready.")
      If CBool(MySettings.TSdebugMode.currentValue) = True Then
        displayMessage("Touch Settings is running in Debug mode.  A log file will be created in the directory where your application was installed." & vbNewLine & vbNewLine & "The log file name is " & GetAppPath() & "log.txt", "Information:", "Touch Settings")
      End If


      HideSpoolInfo()

      ' Calling the tick handler directly computes the first home frame now instead of waiting for
      ' the timer interval.
      animatingHome = True
      timHomeAnim_Tick(New Object(), New EventArgs())
      lblDevice.Text = "Detected Software: " & MySettings.probableDevice.ToString

      btnDeactiveCubeAnim.Enabled = CBool(MySettings.TSenableCustomAnims.currentValue)
      ' Set last because TabControl1_SelectedIndexChanged ignores every tab change until this flag
      ' is True.
      formInitialised = True


    End If


  End Sub

  Sub New()


    ' This call is required by the Windows Form Designer.
    InitializeComponent()


    ' Controls exist only after InitializeComponent, so their text is set after it.
    txtAbout.Text = "Touch Settings v" & version & " by Jordan Q"
    lblExpires.Text = "Beta expires " & byebye.ToShortDateString

    ' Add any initialization after the InitializeComponent() call.

  End Sub

  Private Sub btnMHAppOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMHAppOpen.Click
    ' The old path is kept so the parameters box is cleared only when a different application is
    ' picked.
    txtOldValue = txtMHpath.Text
    Dim fp As New frmFileSelect
    Try
      fp.setPrompt("Choose application for " & currentMHicon.Name.currentValue.ToString() & ":")
      fp.setFilter("exe|lnk")
      fp.setIconMode(False)
      If fp.ShowDialog() = Windows.Forms.DialogResult.OK Then
        txtMHpath.Text = fp.selectedFilePath
        ' A non-.exe choice, such as a .lnk, brings up a warning but is still kept.
        If txtMHpath.Text.ToLower.EndsWith("exe") = False Then
          MessageBox.Show("Warning - you have not selected an .exe file!")
        End If
        If txtMHpath.Text.Equals(txtOldValue) = False Then txtMHparams.Text = ""
      End If
    Finally
      ' Finally disposes the dialog whether it closed with OK, Cancel or an exception.
      fp.Dispose()
    End Try
  End Sub

  Private Sub btnLAopen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLAopen.Click
    txtOldValue = txtLApath.Text
    Dim fp As New frmFileSelect
    Try
      Dim strPrompt As String
      ' The prompt uses the typed name if there is one and falls back to the icon's stored name.
      If txtLAName.Text = "" Then
        strPrompt = "Choose app for Program " & currentALicon.Name.currentValue.ToString() & ":"
      Else
        strPrompt = "Choose app for " & txtLAName.Text & ":"
      End If
      fp.setPrompt(strPrompt)
      fp.setFilter("exe|lnk")
      fp.setIconMode(False)
      If fp.ShowDialog() = Windows.Forms.DialogResult.OK Then
        txtLApath.Text = fp.selectedFilePath
        If txtLApath.Text.EndsWith("exe") = False Then
          MessageBox.Show("Warning - you have not selected an .exe file!")
        End If
        If txtLApath.Text.Equals(txtOldValue) = False Then txtLAparams.Text = ""
      End If
    Finally
      fp.Dispose()
    End Try
  End Sub

  Private Sub btnLocation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLocation.Click

    Dim fp As New frmLocSelect
    Try
      If fp.ShowDialog() = Windows.Forms.DialogResult.OK Then
        txtWeatherLocation.Text = fp.selectedCity
        txtWeatherLocationCode.Text = fp.selectedCode
      End If
    Finally
      fp.Dispose()
    End Try
  End Sub

  Private Sub pbIcon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbIcon.Click
    txtOldValue = LAiconpath
    Dim fp As New frmFileSelect
    Try
      fp.setPrompt("Choose icon for program " & Me.currentALicon.Name.currentValue.ToString() & ":")
      fp.setFilter("png|brn")
      fp.setIconMode(True)
      If fp.ShowDialog() = Windows.Forms.DialogResult.OK Then
        Me.LAiconpath = fp.selectedFilePath
        ' Marks the launcher cube face for a rebuild the next time the cube tab is shown.
        C0isDirty = True
        If LAiconpath.Equals(txtOldValue) = False Then
          displayIcons()
          ' The icon's stored width and height follow the size of the image that was loaded.
          If pbIcon.Image Is Nothing = False Then
            currentALicon.Width.currentValue = pbIcon.Image.Width
            currentALicon.Height.currentValue = pbIcon.Image.Height
          End If
        End If
      End If
    Finally
      fp.Dispose()
    End Try

    ' Runs whether or not the dialog returned OK, so it checks the current path. For example,
    ' \icons\mail.png gives \icons\mail_HL.png, and if that file exists the user is offered it as
    ' the highlighted icon.
    Dim bstrIconUP As String = Replace(LAiconpath, ".brn", "_HL.brn")
    bstrIconUP = Replace(bstrIconUP, ".png", "_HL.png")
    If CBool(fileExists(bstrIconUP)) = True Then
      Dim result As DialogResult = MessageBox.Show("A similar icon was found with the letters _HL afterwards.  Do you wish to use this as the highlighted icon?", "Found highlighted icon", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
      If result = Windows.Forms.DialogResult.Yes Then replaceLAIconPressed(bstrIconUP)
    End If

  End Sub

  Private Sub pbIconPressed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbIconPressed.Click
    txtOldValue = LAiconpressedpath
    Dim fp As New frmFileSelect
    Try
      fp.setPrompt("Choose highlighted icon for program " & Me.currentALicon.Name.currentValue.ToString() & ":")
      fp.setFilter("png|brn")
      fp.setIconMode(True)
      If fp.ShowDialog() = Windows.Forms.DialogResult.OK Then replaceLAIconPressed(fp.selectedFilePath)
    Finally
      fp.Dispose()
    End Try
  End Sub

  ''' <summary>
  ''' Shared by the pressed-icon picker and the _HL offer. It stores the path, flags face C, redraws
  ''' and resizes from the pressed image, then saves the items to the launcher entry currently
  ''' selected.
  ''' </summary>
  Private Sub replaceLAIconPressed(ByVal newIconPressedPath)
    Me.LAiconpressedpath = newIconPressedPath
    C0isDirty = True
    displayIcons()
    If pbIconPressed.Image Is Nothing = False Then
      currentALicon.Width.currentValue = pbIconPressed.Image.Width
      currentALicon.Height.currentValue = pbIconPressed.Image.Height
    End If
    storeCurrentItems(cmbSelectedAPLauncher.SelectedIndex)
  End Sub

  Private Sub pbMHIcon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbMHicon.Click
    ' Status index 0 edits the normal icon pair and any other index edits the playing pair; the
    ' pressed-icon handler below follows the same rule.
    If Me.cmbMHiconStatus.SelectedIndex = 0 Then
      txtOldValue = MHiconpath
    Else
      txtOldValue = MHiconplayingpath
    End If
    Dim fp As New frmFileSelect
    Try
      fp.setPrompt("Choose icon for program " & Me.currentMHicon.Name.currentValue.ToString & ":")
      fp.setFilter("png|brn")
      fp.setIconMode(True)
      If fp.ShowDialog() = Windows.Forms.DialogResult.OK Then
        If Me.cmbMHiconStatus.SelectedIndex = 0 Then
          Me.MHiconpath = fp.selectedFilePath
        Else
          Me.MHiconplayingpath = fp.selectedFilePath
        End If
        ' Face B is flagged even when the same file is picked again; only the redraw is skipped in
        ' that case.
        B0isDirty = True
        If fp.selectedFilePath.Equals(txtOldValue) = False Then displayMHIcons()
      End If
    Finally
      fp.Dispose()
    End Try
  End Sub

  Private Sub pbMHIconPressed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbMHiconPressed.Click
    If Me.cmbMHiconStatus.SelectedIndex = 0 Then
      txtOldValue = MHiconpressedpath
    Else
      txtOldValue = Me.MHiconplayingpressedpath
    End If
    Dim fp As New frmFileSelect
    Try
      fp.setPrompt("Choose pressed icon for program " & Me.currentMHicon.Name.currentValue.ToString & ":")
      fp.setFilter("png|brn")
      fp.setIconMode(True)
      If fp.ShowDialog() = Windows.Forms.DialogResult.OK Then
        If Me.cmbMHiconStatus.SelectedIndex = 0 Then
          Me.MHiconpressedpath = fp.selectedFilePath
        Else
          Me.MHiconplayingpressedpath = fp.selectedFilePath
        End If
        B0isDirty = True
        If fp.selectedFilePath.Equals(txtOldValue) = False Then displayMHIcons()
      End If
    Finally
      fp.Dispose()
    End Try
  End Sub
  Private Sub mnuDiscard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDiscard.Click

    ' Closes without calling commitRegistryEntries, so edits are not written.
    writeToLog("APP_EXIT: Changes discarded by user.")
    Me.Close()
  End Sub

  Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSave.Click

    Dim strError As String = ""

    ' Both item sets are copied from the controls first so the commit sees the latest edits. The
    ' form closes even after a failed commit has been reported.
    storeCurrentItems(cmbSelectedAPLauncher.SelectedIndex)
    storeCurrentItems(iconInfoArrayLists.MediaHubMini)
    writeToLog("MNUSAVE_CLICK")
    If commitRegistryEntries(strError) = False Then
      errorHandler(True, strError, "", 5, Nothing)
    End If
    writeToLog("APP_EXIT: Registry Changes Save Sub Called")
    Me.Close()
  End Sub

  Private Sub mnuHome_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHome.Click
    Me.TabControl1.SelectedIndex = 0
  End Sub


  ''' <summary>
  ''' A null or empty string leaves the box as it is (in VB an empty string equals Nothing).
  ''' Otherwise the value goes through CInt, and the box is ticked only for 1 and only while it is
  ''' enabled.
  ''' </summary>
  Private Sub checkifOne(ByRef cb As CheckBox, ByVal condition As String)
    If condition = Nothing Then Exit Sub
    condition = CInt(condition)
    If cb.Enabled = True Then cb.Checked = (condition = 1)
  End Sub

  ''' <summary>
  ''' Used with checkifOne to turn a checkbox back into the 0/1 stored value.
  ''' </summary>
  Private Function oneIfChecked(ByRef cb As CheckBox) As Integer
    ' Returns 1 if checkbox is checked
    If cb.Checked = True Then Return 1 Else Return 0
  End Function


#Region "App Launcher"
  ''' <summary>
  ''' Returns the text after the first double quote, with the last character dropped. For 5#"\x.exe"
  ''' (length 10, quote at 2) the substring starts at 3 with length 10-4=6, giving \x.exe. With no
  ''' quote it returns an empty string.
  ''' </summary>
  Private Function readVJTargetPath()

    Dim strPath As String = "\Windows\VJTarget.lnk"
    Dim strContents As String
    Dim strError As String = ""
    strContents = ReadTextFileContents(strPath, strError)
    Dim indexOfDblQuote As Integer = strContents.IndexOf(""""c)
    If indexOfDblQuote <> -1 Then
      Dim strReturn As String = strContents.Substring((indexOfDblQuote + 1), (strContents.Length - (indexOfDblQuote + 2)))
      Return strReturn
    Else
      Return ""
    End If

  End Function

#End Region


  Private Sub loadPBpictureFromPath(ByRef pb As PictureBox, ByVal txtPath As String)

    ' Only debug mode logs each load; a failure is always logged and reported.
    If CBool(MySettings.TSdebugMode.currentValue) = True Then writeToLog("LOAD BITMAP: " & txtPath)

    Dim bmp As Bitmap = Nothing
    Dim strError As String = ""
    ' On failure the picture box keeps whatever image it had.
    If MyBrnReader.FileAsBitmap(txtPath, strError, bmp) = True Then
      bitmapToPictureBox(pb, bmp)
    Else
      errorHandler(True, "Error loading image: " & vbNewLine & strError, "", 5, Nothing)
      writeToLog("Failed to load picture from file: " & txtPath & " - error - " & strError)
    End If
  End Sub


  Private Sub showSIP(ByVal sender As System.Object, ByVal e As System.EventArgs) _
  Handles txtLAName.GotFocus, txtLAparams.GotFocus, txtLApath.GotFocus

    ipSip.Enabled = True

    'Below is to bring the currently controll to view.
    Dim tpSelected As Integer = Me.TabControl1.SelectedIndex

    ' Only tabs 0 to 2 are scrolled. The page scrolls so the focused box's top is at the top of
    ' the view and the input panel cannot hide it.
    If tpSelected = 1 Or tpSelected = 0 Or tpSelected = 2 Then
      Dim ctrTxt As TextBox
      ctrTxt = CType(sender, TextBox)
      Dim ctrPoint As Point
      ctrPoint.Y = ctrTxt.Top
      ctrPoint.X = 0

      'Don't bother if we're not changing the position - stops repaint
      If Me.TabControl1.TabPages(tpSelected).AutoScrollPosition = ctrPoint Then Exit Sub

      Me.TabControl1.TabPages(tpSelected).AutoScrollPosition = ctrPoint

    End If

  End Sub

  Private Sub hideSIP(ByVal sender As System.Object, ByVal e As System.EventArgs) _
  Handles txtLAName.LostFocus, txtLAparams.LostFocus, txtLApath.LostFocus
    ipSip.Enabled = False
  End Sub

  Private Sub ipSip_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ipSip.EnabledChanged
    If ipSip.Enabled = True Then
      ' The tab control shrinks by the input panel's height while the panel is shown and returns
      ' to 268 when it is hidden.
      Me.TabControl1.Height = 268 - ipSip.Bounds.Height
    Else
      Me.TabControl1.Height = 268
    End If

  End Sub

  ''' <summary>
  ''' Depth-first search: each child is checked before its own subtree, then the search moves on to
  ''' the next sibling. The first match is returned, or Nothing if no control has the name.
  ''' </summary>
  Private Function FindControl(ByVal ControlName As String, ByVal CurrentControl As System.Windows.Forms.Control) As System.Windows.Forms.Control
    Dim sctCurrent As Control
    For Each sctCurrent In CurrentControl.Controls
      If sctCurrent.Name = ControlName Then Return sctCurrent

      sctCurrent = FindControl(ControlName, sctCurrent)
      If sctCurrent IsNot Nothing Then Return sctCurrent

    Next
    Return Nothing
  End Function

  Private Sub chkWeatherDL_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkWeatherDL.CheckedChanged
    chkWeatherDLroam.Enabled = chkWeatherDL.Checked
  End Sub

  Private Sub linkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
Handles llThread.Click, llBeer.Click
    Dim ctrLabel As LinkLabel
    ctrLabel = CType(sender, LinkLabel)

    Dim prefix As String = ctrLabel.Text
    If prefix.Substring(0, 4) <> "http" Then prefix = "http://" & prefix

    System.Diagnostics.Process.Start(prefix, "")
  End Sub

  Private Sub cmbApp1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbApp1.SelectedIndexChanged
    txtMHpath.Enabled = True
    ' Index 1 fixes the path to the built-in player and locks it, index 2 makes path and browse
    ' editable, and any other index clears and locks the path.
    If cmbApp1.SelectedIndex = 1 Then
      txtMHpath.Text = "\windows\wmplayer.exe"
    Else
      txtMHpath.Text = ""
    End If
    txtMHpath.Enabled = cmbApp1.SelectedIndex = 2
    btnMHAppOpen.Enabled = (cmbApp1.SelectedIndex = 2)
  End Sub

  Private Sub cmbApp1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbApp1.EnabledChanged
    ' While the combo is disabled, the path controls are always editable. Re-enabling it restores
    ' the state that matches its selection. A modal dialog that disables the whole form, as Mono
    ' does, changes nothing: its two changes, as it opens and as it closes, are skipped.
    Static formDisabled As Boolean
    ' Trace: when the form is disabled, formDisabled becomes True. On re-enable the first branch
    ' runs again and only resets formDisabled to False.
    If Not Me.Enabled Or formDisabled Then
      formDisabled = Not Me.Enabled
    ElseIf cmbApp1.Enabled = False Then
      txtMHpath.Enabled = True
      btnMHAppOpen.Enabled = True
    Else
      cmbApp1_SelectedIndexChanged(New Object, New EventArgs)
    End If
  End Sub

#Region "cube"
  ''' <summary>
  ''' Home animation state: animatingHomeSide picks the face pair (0 to 2) and animatingStep is the
  ''' rotation percent, moving in steps of 20.
  ''' </summary>
  Private animatingHome As Boolean = False
  Private animatingHomeSide As Integer = 0
  Private animatingStep As Integer = 0

  ''' <summary>
  ''' Dirty flags start True so the first displayCubeSides builds every face. An enabled flag turns
  ''' False when its face fails to build, and that face is then skipped while the flag stays False.
  ''' </summary>
  Private A0isDirty As Boolean = True
  Private B0isDirty As Boolean = True
  Private C0isDirty As Boolean = True
  Private A0enabled As Boolean = True
  Private B0enabled As Boolean = True
  Private C0enabled As Boolean = True

  Private Sub clearSpoolInfo()
    txtSpoolInfo.Text = ""
  End Sub

  ''' <summary>
  ''' Adds a line to the status box and forces a repaint plus DoEvents so progress shows during the
  ''' long synchronous startup.
  ''' </summary>
  Private Sub spoolInfo(ByVal txt As String)
    txtSpoolInfo.Text = txtSpoolInfo.Text & txt & vbNewLine
    txtSpoolInfo.Visible = True
    txtSpoolInfo.BringToFront()
    txtSpoolInfo.Refresh()
    Application.DoEvents()
  End Sub
  Private Sub HideSpoolInfo()
    txtSpoolInfo.SendToBack()
    txtSpoolInfo.Visible = False
    Me.Refresh()
    Application.DoEvents()
  End Sub

  ''' <summary>
  ''' Rebuilds only faces that are both enabled and dirty; faces that are clean or disabled keep
  ''' their current image.
  ''' </summary>
  Private Sub displayCubeSides()
    If A0enabled = True And A0isDirty = True Then buildCubeFaceA()
    If B0enabled = True And B0isDirty = True Then buildCubeFaceB()
    If C0enabled = True And C0isDirty = True Then buildCubeFaceC()
    btnPreviewAnimation.Enabled = True
    btnWriteCubeAnim.Enabled = True
  End Sub


  Private Sub buildCubeFaceA()
    Dim strError As String = ""
    ' On success the face is marked clean, its placeholder label is hidden, and a clone goes to
    ' the QuickDial tab's box so that box holds its own bitmap object.
    If MyBrnReader.AssembleQDialBitmap(pbCubeA0.Image, strError) = False Then
      errorHandler(True, "Error Reading Bitmap for QuickDial screen: " & vbNewLine & strError, "", 5, Nothing)
      A0enabled = False
    Else
      A0isDirty = False
      lblCubeA0.Visible = False
      pbCubeA0.Refresh()
      pbQDicon.Image = pbCubeA0.Image.Clone
      pbQDicon.Refresh()
      Application.DoEvents()
    End If
  End Sub

  Private Sub buildCubeFaceB()
    Dim strError As String = ""
    If MyBrnReader.AssembleMHMBitmap(pbCubeB0.Image, strError) = False Then
      errorHandler(True, "Error Reading Bitmap for MediaHub screen: " & vbNewLine & strError, "", 5, Nothing)
      B0enabled = False
    Else
      B0isDirty = False
      lblCubeB0.Visible = False
      pbCubeB0.Refresh()
      pbHubIcon.Image = pbCubeB0.Image.Clone
      pbHubIcon.Refresh()
      Application.DoEvents()
    End If
  End Sub

  Private Sub buildCubeFaceC()
    Dim strError As String = ""
    Dim intAPLauncherIndex As Integer = 0
    ' The launcher index stays 0 when the combo is missing, empty or has nothing selected.
    If cmbSelectedAPLauncher IsNot Nothing Then If cmbSelectedAPLauncher.Items.Count > 0 Then If cmbSelectedAPLauncher.SelectedIndex > -1 Then intAPLauncherIndex = cmbSelectedAPLauncher.SelectedIndex
    If MyBrnReader.AssembleAPLauncherBitmap(intAPLauncherIndex, pbCubeC0.Image, strError) = False Then
      errorHandler(True, "Error Reading Bitmap for APlauncher screen: " & vbNewLine & strError, "", 5, Nothing)
      C0enabled = False
    Else
      C0isDirty = False
      lblCubeC0.Visible = False
      pbCubeC0.Refresh()
      pbALicon.Image = pbCubeC0.Image.Clone
      pbALicon.Refresh()
      Application.DoEvents()
    End If
  End Sub

  Private Sub llRefreshCube_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    displayCubeSides()
  End Sub

  Private Sub pbCubeA0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCubeA0.Click
    Me.TabControl1.SelectedIndex = 1
  End Sub

  Private Sub pbCubeB0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCubeB0.Click
    Me.TabControl1.SelectedIndex = 2
  End Sub

  Private Sub pbCubeC0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCubeC0.Click
    Me.TabControl1.SelectedIndex = 3
  End Sub

  Private Sub pbMenuWeather_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbMenuWeather.Click
    Me.TabControl1.SelectedIndex = 5
  End Sub
  Private Sub pbMenuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbMenuAbout.Click
    Me.TabControl1.SelectedIndex = 6
  End Sub

  Private Sub pbCubeAnimPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCubeAnimPreview.Click
    Me.TabControl1.SelectedIndex = 4
  End Sub

  ''' <summary>
  ''' Each tick shows the frame computed on the previous tick, then computes the next one. Steps go
  ''' 20, 40, 60, 80, then 100 resets to 0 and moves to the next pair: A to B, B to C, C to A.
  ''' </summary>
  Private Sub timHomeAnim_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timHomeAnim.Tick


    If animatingHome = False Then Exit Sub

    ' No frame is made until all three faces have images.
    If pbCubeA0.Image Is Nothing Or pbCubeB0.Image Is Nothing Or pbCubeC0.Image Is Nothing Then Exit Sub

    If animatingNextImage IsNot Nothing Then pbCubeAnimPreview.Image = animatingNextImage

    ' Increse the step
    animatingStep = animatingStep + 20

    'We've reached the end.  it's time to move on to the next side
    If animatingStep = 100 Then
      animatingStep = 0
      animatingHomeSide = animatingHomeSide + 1
      If animatingHomeSide = 3 Then animatingHomeSide = 0 'Loops total to 0,1,2 = 3 sides

    End If

    Dim rotatedBMP As Bitmap = Nothing
    Dim oldFaceBMP As Bitmap = Nothing
    Dim newFaceBMP As Bitmap = Nothing
    Dim strError As String = ""

    'Assign the old and new bitmaps that we want to map from/to
    If animatingHomeSide = 0 Then oldFaceBMP = pbCubeA0.Image : newFaceBMP = pbCubeB0.Image
    If animatingHomeSide = 1 Then oldFaceBMP = pbCubeB0.Image : newFaceBMP = pbCubeC0.Image
    If animatingHomeSide = 2 Then oldFaceBMP = pbCubeC0.Image : newFaceBMP = pbCubeA0.Image

    'If we don't have the old bitmap, EXIT!!!
    If oldFaceBMP Is Nothing = True Then Exit Sub

    ' At step 0 the frame is the plain old face, which is also the new face of the pair just
    ' finished. For example, after A rotated 80% onto B, the next frame is B flat.
    If animatingStep = 0 Then
      animatingNextImage = oldFaceBMP
    Else
      ' A failed rotation or an empty result leaves the previous frame queued.
      If MyBrnReader.rotatedCubeFaceOn(oldFaceBMP, newFaceBMP, rotatedBMP, animatingStep, strError) = True Then
        If rotatedBMP Is Nothing = False Then animatingNextImage = rotatedBMP
      End If
    End If

    If oldFaceBMP Is Nothing = False Then oldFaceBMP = Nothing
    If newFaceBMP Is Nothing = False Then newFaceBMP = Nothing

  End Sub

  Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
    ' Ignored until startup completes, so selecting a tab during initialisation triggers no
    ' refresh or binding.
    If formInitialised = False Then Exit Sub

    ' The cube animates only while tab 0 is selected.
    animatingHome = (Me.TabControl1.SelectedIndex = 0)

    ' Chooses the action by page name, not by index.
    Select Case (Me.TabControl1.TabPages(Me.TabControl1.SelectedIndex).Name)
      Case "tpAnim" ' Animations
        pbAnimIcon.Image = pbCubeAnimPreview.Image
        pbLargeCubeAnimPreview.Image = pbCubeAnimPreview.Image
        Me.Refresh()

        ' The warning appears when the launcher combo holds more than one item.
        If cmbSelectedAPLauncher.Items.Count > 1 Then
          MsgBox("Please note - this beta version does not generate animations for 4 or more sided skins, so please avoid activating an animation!")
        End If

      Case "tpAPLauncher" 'APLauncher
        If pbCubeC0.Image IsNot Nothing Then pbALicon.Image = pbCubeC0.Image : Me.Refresh()

      Case "tpAdvanced" 'Advanced
        lbAdvancedSettings.DataSource = advancedSettings

      Case "tpCube" 'Cube
        Me.Refresh()
        ' Shown after a plain repaint, so the tab appears first and any dirty faces are then
        ' rebuilt with the status box visible.
        refreshCubeIfDirty()

    End Select

    If (Me.TabControl1.TabPages(Me.TabControl1.SelectedIndex).Name) = "tpCube" Then
      mnuHome.Text = ""
    Else
      mnuHome.Text = "Home"

    End If
  End Sub

  Private Sub refreshCubeIfDirty()
    'Refresh Cube if there is a change
    If A0isDirty = True Or B0isDirty = True Or C0isDirty = True Then
      ' The status box is cleared first so only this message shows.
      clearSpoolInfo()
      spoolInfo("Refreshing cube faces...")
      displayCubeSides()
      HideSpoolInfo()

    End If
  End Sub

#End Region

#Region "QuickDial"

  ''' <summary>
  ''' Splits the icon into a 3x3 grid. Rows start above Y 18 and 40, columns above X 22 and 37, and
  ''' taps below Y 60 are ignored. For example X=30, Y=25 is the middle row, middle column, giving
  ''' contact 4.
  ''' </summary>
  Private Sub pbQDicon_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbQDicon.MouseUp
    Try
      If (e.Y > 60) Then Exit Sub
      If (e.Y > 40) Then
        If (e.X > 37) Then
          selectedContact = 8
        ElseIf (e.X > 22) Then
          selectedContact = 7
        Else
          selectedContact = 6
        End If
      ElseIf (e.Y > 18) Then
        If (e.X > 37) Then
          selectedContact = 5
        ElseIf (e.X > 22) Then
          selectedContact = 4
        Else
          selectedContact = 3
        End If
      ElseIf (e.X > 37) Then
        selectedContact = 2
      ElseIf (e.X > 22) Then
        selectedContact = 1
      Else
        selectedContact = 0
      End If

      playSound(Sounds.CLICK, False)

      Dim strError As String
      Dim qdContact As Contact
      Dim bmp As Bitmap = Nothing

      strError = ""
      ' The picture and the name/number are loaded separately, so a contact can have details
      ' without a picture. Delete is enabled exactly when View is.
      If MyBrnReader.getcontactPictureFromID(selectedContact, strError, bmp) = True Then
        pbQDselectedContact.Image = bmp
      Else
        pbQDselectedContact.Image = Nothing
      End If

      qdContact = Nothing
      If MyBrnReader.getQDContact(selectedContact, qdContact, strError) = True Then
        lblQDcontactName.Text = qdContact.FileAs
        lblQDcontactmobiletelephonenumber.Text = qdContact.MobileTelephoneNumber.ToString
        btnQDviewcontact.Enabled = True
      Else
        lblQDcontactName.Text = ""
        lblQDcontactmobiletelephonenumber.Text = ""
        btnQDviewcontact.Enabled = False
      End If
      btnQDDeletecontact.Enabled = btnQDviewcontact.Enabled
    Catch ex As Exception
      errorHandler(True, ex.Message, "", 5, ex)
    End Try

  End Sub

  Private Sub btnQDviewcontact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQDviewcontact.Click
    Dim strError As String = ""
    Try
      Dim qdContact As Contact = Nothing
      ' The contact is fetched again from selectedContact, not taken from the labels.
      If MyBrnReader.getQDContact(selectedContact, qdContact, strError) = True Then
        qdContact.ShowDialog()
      Else
        displayMessage("Couldn't get the information to show this contact", "No Contact Found", "Touch Settings")
      End If
    Catch ex As Exception
      errorHandler(True, ex.Message, "", 5, ex)
    End Try
  End Sub

  Private Sub btnQDDeletecontact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQDDeletecontact.Click
    Try
      If MsgBox("This will remove the contact from your QuickDial screen, but not from your address book." & vbNewLine & vbNewLine & "Do you wish to continue?", MsgBoxStyle.YesNo, "Remove QuickDial Contact") = MsgBoxResult.Yes Then
        ' Clears only the QuickDial slot, then rebuilds face A so the grid drops the contact.
        MySettings.QD(selectedContact).currentValue = 0
        A0isDirty = True
        displayCubeSides()
        ' Replays a tap at (10,10), which is the top-left cell and selects contact 0, so the
        ' details panel refreshes.
        pbQDicon_MouseUp(New Object(), New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 10, 10, 0))
      End If
    Catch ex As Exception
      errorHandler(True, ex.Message, "", 5, ex)
    End Try
  End Sub
#End Region

End Class
