''' <summary>
''' Checks that a tap on the media hub preview picks a band by its height, that player and icon
''' choices are kept when moving to another band, and that save writes the path and a shortcut file.
''' </summary>
Public Class MediaHubTests
    <Fact>
    Sub TappingABandShowsItsIconAndThePlayerAndIconChoicesAreKept()
        Ui.Run(Sub()
                   Phone.Reset()
                   Phone.WriteBrn("/Windows/newhub.brn", 240, 105, Color.White)
                   Dim f As Form1 = Phone.Start()
                   Ui.Click(f.pbCubeB0)
                   ' A tap low in the preview picks the third band, whose app choice is disabled.
                   Ui.Tap(f.pbHubIcon, 30, 70)
                   Assert.Equal("Hub 3", f.txtMHname.Text)
                   Assert.False(f.cmbApp1.Enabled)

                   Ui.Tap(f.pbHubIcon, 30, 5)
                   Assert.Equal("Hub 1", f.txtMHname.Text)
                   f.cmbApp1.SelectedIndex = 1
                   ' Player index 1 fixes the path and disables both ways of editing it.
                   Assert.Equal("\windows\wmplayer.exe", f.txtMHpath.Text)
                   Assert.False(f.txtMHpath.Enabled)
                   Assert.False(f.btnMHAppOpen.Enabled)

                   Ui.OnDialog(Of frmFileSelect)(Sub(d) Ui.ChooseFile(d, "Windows", "newhub.brn"))
                   Ui.Click(f.pbMHicon)
                   Phone.AssertShows(f.pbMHicon.Image, 5, 5, Color.White)
                   ' Tapping another band commits the first band's edits, which the settings then
                   ' show.
                   Ui.Tap(f.pbHubIcon, 30, 40)
                   Dim hub1 As IconInfo = CType(main.MySettings.MHicons(0), IconInfo)
                   Assert.EndsWith("newhub.brn", CStr(hub1.IconPath.currentValue))
                   Assert.EndsWith("wmplayer.exe", CStr(hub1.Path.currentValue))
                   f.mnuHome.PerformClick()
                   Phone.AssertShows(f.pbCubeB0.Image, 5, 5, Color.White)

                   Ui.Click(f.pbCubeB0)
                   Ui.Tap(f.pbHubIcon, 30, 5)
                   f.cmbApp1.SelectedIndex = 2
                   f.txtMHpath.Text = "\Windows\player.lnk"
                   ' Cancelling the chooser leaves the path that was typed in place.
                   Ui.OnDialog(Of frmFileSelect)(Sub(d) d.mnuCancel.PerformClick())
                   f.btnMHAppOpen.PerformClick()
                   Assert.Equal("\Windows\player.lnk", f.txtMHpath.Text)
                   f.mnuSave.PerformClick()
               End Sub)
        Dim player As String = CStr(Phone.GetValue("Software\HTC\Biotouch\MediaHubMini\App1_1", "Path"))
        Assert.EndsWith("Windows\player.lnk", player)
        ' The shortcut holds the path's length plus 2 for the quotes, then #, then the quoted
        ' path: \Windows\player.lnk has 19 characters, which gives 21#"\Windows\player.lnk".
        Assert.Equal((player.Length + 2) & "#""" & player & """", File.ReadAllText("/Windows/VJTarget.lnk"))
    End Sub
End Class
