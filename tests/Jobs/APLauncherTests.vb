''' <summary>
''' Exercises the launcher tab, which each test opens by clicking the third cube face after a fresh
''' Reset and Start. One test checks that tapping the icon preview moves editing to another icon
''' while the text typed for the previous icon stays in the settings. Another checks that the file
''' chooser fills in the app path and finds an icon's _HL twin. The last two drive the layout dialog
''' through Ui.OnDialog, whose handler runs while the modal dialog is open, then check the rebuilt
''' face picture and the registry after save.
''' </summary>
Public Class APLauncherTests
    <Fact>
    Sub TappingAnIconShowsItAndKeepsTheEditsOfTheLastOne()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   Ui.Click(f.pbCubeC0)
                   f.txtLAName.Text = "Dialer"
                   ' The fields that follow show the second fixture icon (App1), so the tap has
                   ' moved editing away from App0.
                   Ui.Tap(f.pbALicon, 45, 20)
                   Assert.Equal("Mail", f.txtLAName.Text)
                   Assert.EndsWith("tmail.exe", f.txtLApath.Text)
                   Assert.Equal("-service SMS", f.txtLAparams.Text)
                   Dim cube As Cube = CType(main.MySettings.Cubes(0), Cube)
                   ' The name typed before the tap is found on the first icon in the settings, so
                   ' switching icons commits the fields being edited.
                   Assert.Equal("Dialer", CType(cube.AL.icons(0), IconInfo).Name.currentValue)
               End Sub)
    End Sub

    <Fact>
    Sub TheFileChooserSetsTheAppAndTheIconWithItsHighlightedTwin()
        Ui.Run(Sub()
                   Phone.Reset()
                   ' An empty file is enough, because the chooser only has to list it.
                   File.WriteAllText("/Windows/other.exe", "")
                   Phone.WritePng("/Windows/star.png", 120, 160, Color.White)
                   Phone.WritePng("/Windows/star_HL.png", 120, 160, Color.White)
                   Dim f As Form1 = Phone.Start()
                   Ui.Click(f.pbCubeC0)
                   Ui.OnDialog(Of frmFileSelect)(Sub(d) Ui.ChooseFile(d, "Windows", "other.exe"))
                   f.btnLAopen.PerformClick()
                   Assert.Equal("\Windows\other.exe", f.txtLApath.Text)
                   ' App0 had -dial as its parameter; choosing a new app leaves the parameters
                   ' empty.
                   Assert.Equal("", f.txtLAparams.Text)

                   ' Replaces the previous handler; the message about the highlighted icon that
                   ' follows is not a chooser, so it gets the default OK.
                   Ui.OnDialog(Of frmFileSelect)(Sub(d) Ui.ChooseFile(d, "Windows", "star.png"))
                   Ui.Click(f.pbIcon)
                   Assert.Contains("Found highlighted icon", Ui.Shown.Last())
                   Dim icon As IconInfo = CType(Ui.FieldOf(f, "currentALicon"), IconInfo)
                   Assert.EndsWith("star.png", CStr(icon.IconPath.currentValue))
                   Assert.EndsWith("star_HL.png", CStr(icon.IconPressPath.currentValue))
                   ' The white star_HL.png found by the name rule is what the pressed-state
                   ' picture now shows.
                   Phone.AssertShows(f.pbIconPressed.Image, 5, 5, Color.White)
               End Sub)
    End Sub

    <Fact>
    Sub LayoutGridsMoveWithinTheFaceAndSaveRebuildsIt()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   Ui.Click(f.pbCubeC0)
                   Dim cube As Cube = CType(main.MySettings.Cubes(0), Cube)
                   Ui.OnDialog(Of frmLayout)(
                       Sub(d)
                           Ui.Click(d.llNewLayout)
                           ' The fifth layout in the list; the asserts below expect it to give
                           ' nine icons of 80 by 105 each.
                           d.cmbSelectedLayout.SelectedIndex = 4
                           d.btnSetNewLayout.PerformClick()
                           Assert.Equal(9, cube.AL.icons.Count)
                           Assert.All(cube.AL.icons.Cast(Of IconInfo)(), Sub(i) Assert.Equal(New Size(80, 105), i.iconRectangle.Size))
                           Dim first As IconInfo = CType(cube.AL.icons(0), IconInfo)
                           d.btnMoveIconLeft.PerformClick()
                           d.btnMoveIconRight.PerformClick()
                           d.btnMoveIconDown.PerformClick()
                           Assert.Equal(New Point(20, 20), first.iconRectangle.Location)
                           d.btnMoveIconUp.PerformClick()
                           ' From y 20 the first Up reaches 0, and the second is held at 0, which
                           ' keeps the icon inside the face.
                           d.btnMoveIconUp.PerformClick()
                           Assert.Equal(New Point(20, 0), first.iconRectangle.Location)
                           d.mnuSaveLayout.PerformClick()
                       End Sub)
                   ' Opens the layout dialog; when the handler above saves and the dialog closes,
                   ' the face picture is redrawn, which the pixel checks read.
                   Ui.Click(f.llLayout)
                   Phone.AssertShows(f.pbCubeC0.Image, 25, 5, Phone.SmallIconColor)
                   Phone.AssertShows(f.pbCubeC0.Image, 5, 5, Color.Black)
                   Phone.AssertShows(f.pbCubeC0.Image, 165, 110, Phone.SmallIconColor)
               End Sub)
    End Sub

    <Fact>
    Sub TheIconCountFollowsTheCounterAndSaveDeletesRemovedIcons()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   Ui.Click(f.pbCubeC0)
                   Dim icons As ArrayList = CType(main.MySettings.Cubes(0), Cube).AL.icons
                   Ui.OnDialog(Of frmLayout)(
                       Sub(d)
                           d.nudNumberOfIcons.Value = 5
                           Assert.Equal(5, icons.Count)
                           ' Taps on the 192x256 preview; the icon last in the list wins.
                           Ui.Tap(d.pbLayout, 24, 72)
                           Assert.Same(icons(4), Ui.FieldOf(d, "currentIcon"))
                           d.nudNumberOfIcons.Value = 1
                           Assert.Equal(1, icons.Count)
                           ' Shrinking the list to one icon removes the selected fifth icon, so
                           ' the dialog no longer keeps it as current.
                           Assert.Null(Ui.FieldOf(d, "currentIcon"))
                           ' Changing X with no current icon must not raise; an exception here
                           ' would be caught by the dialog handling and fail the test.
                           d.nudXPos.Value = 40

                           Ui.Tap(d.pbLayout, 24, 24)
                           Assert.Same(icons(0), Ui.FieldOf(d, "currentIcon"))
                           Ui.Click(d.llNewLayout)
                           d.cmbSelectedLayout.SelectedIndex = 0
                           d.btnSetNewLayout.PerformClick()
                           Assert.Null(Ui.FieldOf(d, "currentIcon"))
                           d.nudWidth.Value = 30
                           d.mnuSaveLayout.PerformClick()
                       End Sub)
                   Ui.Click(f.llLayout)
                   f.mnuSave.PerformClick()
               End Sub)
        ' Checked after Ui.Run returns, when every form has been disposed; neither fixture icon's
        ' Name value remains after save.
        Assert.Null(Phone.GetValue("Software\HTC\Biotouch\CustAPLauncher0\App0", "Name"))
        Assert.Null(Phone.GetValue("Software\HTC\Biotouch\CustAPLauncher0\App1", "Name"))
    End Sub
End Class
