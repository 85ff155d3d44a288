' Form1 code that loads device settings (media hub icons, launcher cubes, weather, quick dial,
' cube animations and a list of advanced keys) into the controls and writes them back.
' displayRegistryEntries fills the controls from MySettings, and selecting the first launcher
' there pulls that cube's face and icons in through cmbSelectedAPLauncher_SelectedIndexChanged.
' Tapping a cube face picture maps the tap to an icon, copies the text boxes into the icon being
' left with storeCurrentItems, then shows the new one, so currentALicon, currentMHicon and their
' path fields are shared state that must stay in step. commitRegistryEntries then checks the media
' hub paths and writes every section, reporting success only if every section saved.
Imports TouchSettings.main
Imports Microsoft.WindowsMobile.PocketOutlook

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects which icon list a lookup uses; MediaHubMini is -1 so it never clashes with a
    ''' launcher cube index, which counts up from 0 and is passed in cast to this enum.
    ''' </summary>
    Enum iconInfoArrayLists
        MediaHubMini = -1
        Other = 0
    End Enum


    ''' <summary>
    ''' Blanks all nine QuickDial slots (0 to 8) in memory only; nothing reaches the device until
    ''' commitRegistryEntries writes MySettings.QD.
    ''' </summary>
    Private Sub btnQDClearcontacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQDClearcontacts.Click 'Remove Quick Contact faces
        Try
            Dim i As Integer
            If MsgBox("This will clear all the contact from your QuickDial screen, but not from your address book." & vbCrLf & vbCrLf & "Do you wish to continue?", MsgBoxStyle.YesNo, "Remove QuickDial Contact") = MsgBoxResult.Yes Then
                For i = 0 To 8
                    MySettings.QD(i).currentValue = 0
                Next
                ' Marks face A as changed before displayCubeSides redraws the sides from the
                ' cleared slots.
                A0isDirty = True
                displayCubeSides()
                ' Hands the QuickDial picture handler a synthetic left-button tap at (10,10), as
                ' though the user had tapped there.
                pbQDicon_MouseUp(New Object, New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
            End If
        Catch ex As Exception
            errorHandler(True, ex.Message, , , ex)
        End Try
    End Sub
    Private Sub btnPreviewAnimation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviewAnimation.Click
        Cursor.Current = Cursors.WaitCursor
        Dim tempStr As String = ""
        ' The combo's SelectedIndex is cast straight to BrnReader.animationTypes, so the combo
        ' items must stay in the same order as that enum. False previews without writing; tempStr
        ' comes back as the text shown after "Animation Failed".
        If Not MyBrnReader.CreateAnimation(CType(cmbCubeAnimationType.SelectedIndex, BrnReader.animationTypes), False, tempStr) Then
            errorHandler(True, "Animation Failed: " & vbCrLf & tempStr)
        End If
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnWriteCubeAnim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteCubeAnim.Click
        Cursor.Current = Cursors.WaitCursor
        Dim tempStr As String = ""
        ' Runs before CreateAnimation, so the animation paths and the master switch are already
        ' set to the custom files even when creation then fails.
        enableCustomAnimations(True)
        If Not MyBrnReader.CreateAnimation(CType(cmbCubeAnimationType.SelectedIndex, BrnReader.animationTypes), True, tempStr) Then
            Cursor.Current = Cursors.Default
            errorHandler(True, "Animation Failed: " & vbCrLf & tempStr)
        Else
            Cursor.Current = Cursors.Default
            MsgBox("The new animation has been written to the device and enabled." & vbCrLf & vbCrLf & "Swipe your finger upwards to try it out!")
        End If
    End Sub
    Private Sub btnBackupCubeFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackupCubeFiles.Click
        MsgBox("Not implemented")

    End Sub
    Private Sub displayRegistryEntries()
        writeToLog("=== SUB DISPLAY REGISTRY ENTRIES ===")
        'Display settings in GUI
        'Display MSN weather settings

        Try
            ' The media hub type combo index is restored as stored: 0 means no music player, 1 and
            ' 2 a player.
            cmbApp1.SelectedIndex = MySettings.MHMSettingsType.currentValue
            If MySettings.MHicons.Count > 0 Then
                ' The first media hub icon is shown first; it is the one that owns the music
                ' player choice (see updateMHGUI).
                If MySettings.MHicons(0) IsNot Nothing Then
                    currentMHicon = MySettings.MHicons(0)
                    updateMHGUI()
                End If
            Else
                displayMessage("You do not appear to have any Media Hub sides on your cube.", "Information:")
            End If
            If MySettings.Cubes.Count > 0 Then
                If MySettings.Cubes(0) IsNot Nothing Then
                    ' Setting the index fires cmbSelectedAPLauncher_SelectedIndexChanged, which
                    ' builds the face picture and fills the launcher fields for cube 0.
                    cmbSelectedAPLauncher.SelectedIndex = 0
                End If
            Else
                displayMessage("You do not appear to have any APLauncher sides on your cube.", "Information:")
            End If
        Catch ex As NullReferenceException
            ' A null reference here is taken to mean the settings were never found on the device,
            ' so a hint is shown instead of the stack trace.
            MessageBox.Show("Cannot display existing settings - is HTC TouchFLO installed?")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Try
            checkifOne(chkWeatherDL, MySettings.WAutoDownload.currentValue.ToString)
            checkifOne(chkWeatherDLroam, MySettings.WRoamDownload.currentValue.ToString)
            ' The stored value is assigned as a string and converted implicitly to the index; the
            ' NullReferenceException path falls back to index 0.
            cmbCelsius.SelectedIndex = MySettings.WCelsius.currentValue.ToString
            txtWeatherLocation.Text = MySettings.WLocation.currentValue.ToString
            txtWeatherLocationCode.Text = MySettings.WLocationCode.currentValue.ToString
        Catch ex As NullReferenceException
            MessageBox.Show("Cannot read existing weather settings.")
            cmbCelsius.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        'cubeanimation
        cmbCubeAnimationType.SelectedIndex = 0

        writeToLog("=== EXIT DISPLAY REGISTRY ENTRIES ===")
    End Sub
    ''' <summary>
    ''' Returns True only if every section saved. A blank media hub path leaves via Exit Function
    ''' before the result is ever set, so that path returns False (the Boolean default) and writes
    ''' nothing. errInfo is set only when a later save fails.
    ''' </summary>
    Private Function commitRegistryEntries(ByRef errInfo) As Boolean
        Cursor.Current = Cursors.WaitCursor

        writeToLog("===SUB COMMIT REGISTRY ENTRIES===")
        '###################################################################################################
        Dim cb As Cube
        Dim ic As IconInfo
        ' MHicons(0) to MHicons(2) are indexed directly. A device with no media hub icons, which
        ' the display code allows, has no paths to check.
        If MySettings.MHicons.Count > 0 Then
            ic = MySettings.MHicons(0)

            'Media Hub music player: set first icon path empty : invalid
            If cmbApp1.SelectedIndex > 0 And ic.Path.currentValue.ToString.Trim = "" Then
                MessageBox.Show("Error : " & ic.Name.currentValue.ToString & " Path is blank.")
                Cursor.Current = Cursors.Default
                Exit Function
            Else
                ic = MySettings.MHicons(1)
                If ic.Path.currentValue.ToString.Trim = "" Then
                    MessageBox.Show("Error : " & ic.Name.currentValue.ToString & " Path is blank.")
                    Cursor.Current = Cursors.Default
                    Exit Function
                Else
                    ic = MySettings.MHicons(2)
                    If ic.Path.currentValue.ToString.Trim = "" Then
                        MessageBox.Show("Error : " & ic.Name.currentValue.ToString & " Path is blank.")
                        Cursor.Current = Cursors.Default
                        Exit Function
                    End If
                End If
            End If
        End If

        'Media Hub
        Dim MHMVariable As Integer
        Dim Saved As Boolean
        ' Each part that fails clears this, so the settings are reported saved only when all were.
        commitRegistryEntries = True

        Try 'to save the media hub mini settings
            Saved = True
            For Each ic In MySettings.MHicons
                ' And does not short-circuit, so saveToRegistry still runs on every icon after one
                ' fails; e.g. results True, False, True give False, with all three saved as far as
                ' they could be.
                Saved = Saved And ic.saveToRegistry
            Next
            If Not Saved Then commitRegistryEntries = False
            ' The raw combo index (0, 1 or 2) is stored as the settings type, while MHMType below
            ' stores the reduced 0/1 form.
            MySettings.MHMSettingsType.writeToDisk(cmbApp1.SelectedIndex)

            ' Any music player (1 or 2) gives type 1; none gives 0.
            MHMVariable = cmbApp1.SelectedIndex
            ' e.g. index 2 becomes 1, index 1 stays 1, index 0 stays 0.
            If MHMVariable > 1 Then
                MHMVariable = 1
            End If
            MySettings.MHMType.writeToDisk(MHMVariable)
        Catch ex As Exception
            MessageBox.Show("Could not save MediaHub settings! " & vbCrLf & ex.Message)
            commitRegistryEntries = False
        End Try

        'Media Hub: check that a music player is selected (RHS icons)
        'Default settings satisfy that condition.  Provides link for music player to
        'use.
        Dim linkpath As String
        Dim selectedMP As Integer
        Try
            selectedMP = cmbApp1.SelectedIndex
            If selectedMP > 0 Then
                ic = MySettings.MHicons(0)
                linkpath = ic.Path.currentValue.ToString
                ' Builds the shortcut text as the length of what follows '#', then '#', then the
                ' quoted path. For \Program Files\Player.exe (25 characters) the text is
                ' 27#"\Program Files\Player.exe"; the +2 counts the two quote marks.
                linkpath = (linkpath.Length + 2).ToString() & "#""" & linkpath & """"
                ' The shortcut is written only when a player is chosen; with index 0 any existing
                ' shortcut file is left as it is.
                Saved = SaveTextToFile(linkpath, "\Windows\VJTarget.lnk", "", False)
                If Saved = False Then
                    MessageBox.Show("Error - couldnt save shortcut file for music player")
                    commitRegistryEntries = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error - Could not save shortcut file for music player" & vbCrLf & ex.Message)
            commitRegistryEntries = False
        End Try

        'MSN Weather
        Try 'save ms weather settings
            MySettings.WAutoDownload.writeToDisk(oneIfChecked(chkWeatherDL))
            MySettings.WRoamDownload.writeToDisk(oneIfChecked(chkWeatherDLroam))
            MySettings.WCelsius.writeToDisk(cmbCelsius.SelectedIndex)
            ' A blank location or location code is not written, so the value already on the device
            ' is kept rather than cleared.
            If Trim(txtWeatherLocationCode.Text) <> "" Then
                MySettings.WLocationCode.writeToDisk(Trim(txtWeatherLocationCode.Text))
            End If
            If Trim(txtWeatherLocation.Text) <> "" Then
                MySettings.WLocation.writeToDisk(Trim(txtWeatherLocation.Text))
            End If
        Catch ex As Exception
            MessageBox.Show("Could not save weather settings - is HTC Homeplug installed? " & vbCrLf & ex.Message)
            commitRegistryEntries = False
        End Try
        'QuickDial
        Try
            ' Each QuickDial key writes its in-memory value; an exception stops the loop, so keys
            ' after the failing one are not written.
            For Each rk As regKey In MySettings.QD
                rk.writeToDisk()
            Next
        Catch ex As Exception
            MessageBox.Show("Could not save QuickDial settings! " & vbCrLf & ex.Message)
            commitRegistryEntries = False
        End Try
        'save cube settings
        Try
            ' Saved starts at True and is ANDed with each result, so one failing cube makes the
            ' result False. And does not short-circuit, so commit still runs on every cube
            ' after a failure.
            Saved = True
            For Each cb In MySettings.Cubes
                Saved = Saved And cb.commit
            Next
            writeToLog("commitRegistryEntries : Save AP Launcher Settings : Combined ANDed result : " & Saved.ToString)
            If Not Saved Then commitRegistryEntries = False
        Catch ex As Exception
            MessageBox.Show("Could not save APLaunchers settings to registry! " & vbCrLf & ex.ToString)
            commitRegistryEntries = False
        End Try

        Cursor.Current = Cursors.Default
        If commitRegistryEntries Then
            displayMessage("Your settings have been saved to your device." & vbCrLf & vbCrLf & "Some changes, such as startup settings, may require you to reset your device")
        Else
            errInfo = "Some of your settings could not be saved to your device."
        End If
        ' Runs whether or not the save succeeded, after the success message or error text has been
        ' set.
        killBiotouchProcesses()
        writeToLog("=== EXIT COMMIT REGISTRY ENTRIES ===")
    End Function
    Private Sub btnCommitAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCommitAdvanced.Click
        writeToLog("SAVING ADVANCED SETTINGS")
        Cursor.Current = Cursors.WaitCursor
        ' Writes every advanced key's current in-memory value, including any edited through
        ' txtSettingValue; nothing is written while editing.
        For Each item As regKey In advancedSettings
            item.writeToDisk()
        Next
        Cursor.Current = Cursors.Default
        MsgBox("Values have been saved.", MsgBoxStyle.OkOnly, "Save")
    End Sub
    Private Sub btnRevertAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRevertAdvanced.Click
        writeToLog("REVERTING ADVANCED SETTINGS")
        For Each item As regKey In advancedSettings
            ' Revert is applied to each key in memory; nothing is written here, so the device
            ' keeps its values until a commit.
            item.Revert()
        Next
        MsgBox("Values have been restored.", MsgBoxStyle.OkOnly, "Revert")
    End Sub

    Private Sub lbAdvancedSettings_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbAdvancedSettings.SelectedIndexChanged
        If lbAdvancedSettings.Items.Count < 1 Then Exit Sub
        If lbAdvancedSettings.SelectedIndex < 0 Then Exit Sub
        ' The list box index is used directly as the advancedSettings index, so the two must hold
        ' the same items in the same order.
        Dim thisitem As regKey = advancedSettings(lbAdvancedSettings.SelectedIndex)
        lblSettingInfo.Text = thisitem.LongDescription
        ' Setting the text fires txtSettingValue_TextChanged, which writes the same value back
        ' into this item.
        txtSettingValue.Text = thisitem.currentValue
    End Sub

    Private Sub txtSettingValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSettingValue.TextChanged
        If lbAdvancedSettings.Items.Count < 1 Then Exit Sub
        If lbAdvancedSettings.SelectedIndex < 0 Then Exit Sub
        Dim thisitem As regKey = advancedSettings(lbAdvancedSettings.SelectedIndex)
        ' Every keystroke updates the selected key in memory only; btnCommitAdvanced writes it and
        ' btnRevertAdvanced undoes it.
        thisitem.currentValue = txtSettingValue.Text
    End Sub

    Private Sub enableCustomAnimations(ByVal enable As Boolean)
        Try
            Dim numberofAnims As Integer
            ' The extended animation set has 33 path entries after index 0, the standard set 18;
            ' BTAnimPath(0) is never changed.
            If MySettings.BTextendedAnims Then
                numberofAnims = 33
            Else
                numberofAnims = 18
            End If


            'change all the animations from BTAnimPath(1) to BTAnimPath(n-1) to match: viz BRNName_TS.BRN
            '...AND.....change the orig registry variables to brnname.brn (if enabe=true) and brnname_TS.brn
            Dim tempStr As String
            For n = 1 To numberofAnims
                tempStr = MySettings.BTAnimPath(n).currentValue.ToString
                If enable Then
                    ' ensure no double appenmds
                    tempStr = Replace(tempStr.ToUpper, "_TS.BRN", ".BRN")
                    tempStr = Replace(tempStr.ToUpper, ".BRN", "_TS.BRN")
                Else
                    tempStr = Replace(tempStr.ToUpper, "_TS.BRN", ".BRN")
                End If
                MySettings.BTAnimPath(n).currentValue = tempStr
                ' Each path is written as soon as it is changed, so an exception partway leaves
                ' earlier entries switched and later ones not.
                MySettings.BTAnimPath(n).writeToDisk()
            Next

            'master switch for faceAB custom anims

            MySettings.TSenableCustomAnims.currentValue = enable
            MySettings.TSenableCustomAnims.writeToDisk()
            ' The deactivate button is only usable while custom animations are on.
            btnDeactiveCubeAnim.Enabled = enable
        Catch ex As Exception
            errorHandler(True, ex.Message, , , ex)
        End Try
    End Sub

    Private Sub btnDeactiveCubeAnim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeactiveCubeAnim.Click
        enableCustomAnimations(False)
        MsgBox("Custom animations have been disabled.")
        killProcessIfRunning("Biotouch.exe")
    End Sub

    Private Sub pbALicon_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbALicon.MouseUp
        ' Scales the tap from the picture box size to 240x320 face coordinates; e.g. on a
        ' 120-pixel-wide box, e.X = 60 gives X = 60 * 2 = 120.
        Dim X As Integer = e.X * (240 / pbALicon.Width)
        Dim Y As Integer = e.Y * (320 / pbALicon.Height)
        Dim tappedIcon As IconInfo = getIconInfoForCoordinates(X, Y, cmbSelectedAPLauncher.SelectedIndex)
        If tappedIcon IsNot Nothing Then
            playSound(main.Sounds.CLICK)
            If currentALicon IsNot Nothing Then
                ' Tapping the icon already shown does nothing, so the text boxes are not stored
                ' over it again.
                If tappedIcon.ID = currentALicon.ID Then Exit Sub
                ' This must run before currentALicon is replaced, because it writes the text boxes
                ' into the current icon, and before the face is rebuilt from it.
                storeCurrentItems(cmbSelectedAPLauncher.SelectedIndex)
                ' The face picture is rebuilt only when the icon image of the icon being left has
                ' changed.
                If currentALicon.IconChanged Then buildCubeFaceC()
            End If
            currentALicon = tappedIcon
            updateAPLauncherGUI()
            Me.Refresh()
        End If
    End Sub
    Private Sub pbHubIcon_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbHubIcon.MouseUp
        Dim X As Integer = e.X * (240 / pbHubIcon.Width)
        Dim Y As Integer = e.Y * (320 / pbHubIcon.Height)
        ' Media hub icons are picked by height alone (see getIconInfoForCoordinates), so X does
        ' not matter here.
        Dim tappedIcon As IconInfo = getIconInfoForCoordinates(X, Y, iconInfoArrayLists.MediaHubMini)
        If tappedIcon IsNot Nothing Then
            If currentMHicon IsNot Nothing Then
                ' Unlike the launcher handler, the click sound plays only when there is already a
                ' current icon and a different one was tapped.
                If tappedIcon.ID = currentMHicon.ID Then Exit Sub
                playSound(main.Sounds.CLICK)
                storeCurrentItems(iconInfoArrayLists.MediaHubMini)
                If currentMHicon.IconChanged Then buildCubeFaceB()
            End If
            currentMHicon = tappedIcon
            updateMHGUI()
            Me.Refresh()
        End If
    End Sub
    Private Function getIconInfoForCoordinates(ByVal X As Integer, ByVal Y As Integer, ByVal cubeType As iconInfoArrayLists) As IconInfo
        Dim foundIcon As IconInfo
        Select Case cubeType
            Case iconInfoArrayLists.MediaHubMini
                ' The 320-pixel face is cut into three bands: e.g. a tap at Y = 120 is above 105
                ' but not above 210, so it returns MHicons(1).
                If Y > 210 Then Return MySettings.MHicons(2)
                If Y > 105 Then Return MySettings.MHicons(1)
                Return MySettings.MHicons(0)
        End Select

        ' Any other value is a launcher cube index; its icons are hit-tested in list order and the
        ' first whose rectangle contains the point wins.
        Dim thisCube As Cube = MySettings.Cubes(cubeType)
        For Each ii As IconInfo In thisCube.AL.icons
            If ii.iconRectangle.Contains(X, Y) Then
                foundIcon = ii
                GoTo done
            End If
        Next
        ' A tap outside every icon rectangle gives Nothing, which both tap handlers ignore.
        Return Nothing
done:
        Return foundIcon
    End Function

    ''' <summary>
    ''' Copies the text boxes and chosen image paths into the current icon of the given list. Blank
    ''' text boxes leave the icon's value unchanged, so a field cannot be cleared this way.
    ''' </summary>
    Public Sub storeCurrentItems(ByVal AL As iconInfoArrayLists)
        Select Case AL
            Case iconInfoArrayLists.MediaHubMini
                If txtMHname.Text.Trim <> "" Then currentMHicon.Name.currentValue = txtMHname.Text
                If txtMHpath.Text.Trim <> "" Then currentMHicon.Path.currentValue = txtMHpath.Text
                If txtMHparams.Text.Trim <> "" Then currentMHicon.Param.currentValue = txtMHparams.Text
                ' Media hub image paths are copied only when set and non-empty.
                If MHiconpath IsNot Nothing Then
                    If MHiconpath <> "" Then currentMHicon.IconPath.currentValue = MHiconpath
                End If
                If MHiconpressedpath IsNot Nothing Then
                    If MHiconpressedpath <> "" Then currentMHicon.IconPressPath.currentValue = MHiconpressedpath
                End If
                If MHiconplayingpath IsNot Nothing Then
                    If MHiconplayingpath <> "" Then currentMHicon.IconPlayingPath.currentValue = MHiconplayingpath
                End If
                If MHiconplayingpressedpath IsNot Nothing Then
                    If MHiconplayingpressedpath <> "" Then currentMHicon.IconPlayingPressPath.currentValue = MHiconplayingpressedpath
                End If
            Case Else
                If txtLAName.Text.Trim <> "" Then currentALicon.Name.currentValue = txtLAName.Text
                If txtLApath.Text.Trim <> "" Then currentALicon.Path.currentValue = txtLApath.Text
                If txtLAparams.Text.Trim <> "" Then currentALicon.Param.currentValue = txtLAparams.Text
                ' Launcher image paths are copied whenever they are not Nothing, so an empty path
                ' is stored as empty. Every non-media-hub index writes into currentALicon,
                ' whichever cube the index names.
                If LAiconpath IsNot Nothing Then currentALicon.IconPath.currentValue = LAiconpath
                If LAiconpressedpath IsNot Nothing Then currentALicon.IconPressPath.currentValue = LAiconpressedpath
        End Select
    End Sub
    Private Sub updateAPLauncherGUI()
        txtLAName.Text = currentALicon.Name.currentValue.ToString
        txtLApath.Text = currentALicon.Path.currentValue.ToString
        txtLAparams.Text = currentALicon.Param.currentValue.ToString
        ' These path fields, not the icon, hold the images shown; storeCurrentItems copies them
        ' back into the icon.
        LAiconpath = currentALicon.IconPath.currentValue.ToString
        LAiconpressedpath = currentALicon.IconPressPath.currentValue.ToString
        displayIcons()
    End Sub
    Private Sub updateMHGUI()
        txtMHname.Text = currentMHicon.Name.currentValue.ToString
        txtMHpath.Text = currentMHicon.Path.currentValue.ToString
        txtMHparams.Text = currentMHicon.Param.currentValue.ToString
        MHiconpath = currentMHicon.IconPath.currentValue.ToString
        MHiconpressedpath = currentMHicon.IconPressPath.currentValue.ToString
        MHiconplayingpath = currentMHicon.IconPlayingPath.currentValue.ToString
        MHiconplayingpressedpath = currentMHicon.IconPlayingPressPath.currentValue.ToString
        displayMHIcons()
        ' The music player combo only applies to the first media hub icon, so it is disabled for
        ' the other two.
        If currentMHicon.Equals(MySettings.MHicons(0)) Then
            cmbApp1.Enabled = True
        Else
            cmbApp1.Enabled = False
        End If
        ' Changing the index fires cmbMHiconStatus_SelectedIndexChanged, which shows the normal
        ' images; if it is already 0, the call to displayMHIcons above has done that.
        cmbMHiconStatus.SelectedIndex = 0
    End Sub

    Private Sub displayIcons()
        loadPBpictureFromPath(pbIcon, LAiconpath)
        loadPBpictureFromPath(pbIconPressed, LAiconpressedpath)
    End Sub
    Private Sub displayMHIcons()
        ' Index 0 shows the normal and pressed images; any other index shows the playing pair.
        Select Case cmbMHiconStatus.SelectedIndex
            Case 0
                loadPBpictureFromPath(pbMHicon, MHiconpath)
                loadPBpictureFromPath(pbMHiconPressed, MHiconpressedpath)
            Case Else
                loadPBpictureFromPath(pbMHicon, MHiconplayingpath)
                loadPBpictureFromPath(pbMHiconPressed, MHiconplayingpressedpath)
        End Select
    End Sub
    Private Sub cmbMHiconStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMHiconStatus.SelectedIndexChanged
        displayMHIcons()
    End Sub
    Private Sub cmbSelectedAPLauncher_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelectedAPLauncher.SelectedIndexChanged
        ' A cube slot that is Nothing is skipped, leaving the previous cube and its index in
        ' place.
        If MySettings.Cubes(cmbSelectedAPLauncher.SelectedIndex) Is Nothing Then Exit Sub
        ' lastALcubeindex of -1 means no cube was shown yet, so there is nothing to store;
        ' otherwise edits go to the current icon before it is replaced.
        If lastALcubeindex <> -1 Then storeCurrentItems(lastALcubeindex)
        lastALcubeindex = cmbSelectedAPLauncher.SelectedIndex
        currentALcube = MySettings.Cubes(cmbSelectedAPLauncher.SelectedIndex)
        ' The first icon becomes current; if the cube has none, currentALcube changes but the face
        ' picture and fields keep the previous cube's content.
        If currentALcube.AL.icons(0) IsNot Nothing Then
            currentALicon = currentALcube.AL.icons(0)

            'Build cube face bitmaps
            Dim resultBmpAL As Bitmap
            Dim filename As String = ""
            resultBmpAL = Nothing
            ' The face bitmap comes back through resultBmpAL; on failure the picture box keeps its
            ' old image.
            If Not MyBrnReader.AssembleAPLauncherBitmap(cmbSelectedAPLauncher.SelectedIndex, resultBmpAL, filename) Then
                errorHandler(True, "Couldn't display APLauncher cube face " & cmbSelectedAPLauncher.SelectedIndex.ToString)
            Else
                pbALicon.Image = resultBmpAL
            End If

            'Retrieve icon information
            updateAPLauncherGUI()
        End If
    End Sub

    Private Sub llLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llLayout.Click
        ' Low probableDevice values lead to a warning that the user may decline.
        If MySettings.probableDevice <= 3 Then ' old software detected
            If MessageBox.Show("It seems that your HTC Touch software is not recent enough to support custom layouts.  You may continue but it is possible you may encounter errors, or the changes may have no effect.  Continue?", "Older Software Detected", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub
        End If
        ' The layout dialog receives the current cube; after OK the face and fields are rebuilt
        ' from it, and the dialog is disposed either way.
        Dim launchFrm As frmLayout = New frmLayout(currentALcube)
        If launchFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
            buildCubeFaceC()
            updateAPLauncherGUI()
        End If
        launchFrm.Dispose()
    End Sub

End Class
