''' <summary>
''' These tests drive Form1's menus inside Ui.Run, each starting from Phone.Reset, and then read
''' back what was saved through Phone.GetValue and the /Windows folder. A save that succeeds shows
''' exactly one message, and after it the form is disposed and the edits are in the registry. The
''' first test also checks that the started Biotouch and QuickDial processes exit, and that a media
''' player link file is written. A refused save writes nothing, not even fields that are valid, and
''' Discard closes the form without writing anything.
''' </summary>
Public Class SaveTests
    Private Const Launcher As String = "Software\HTC\Biotouch\CustAPLauncher0\App0"
    ''' <summary>
    ''' Hub ends with a backslash so that subkey names such as "App1_1" and "MediaType" can be
    ''' appended directly.
    ''' </summary>
    Private Const Hub As String = "Software\HTC\Biotouch\MediaHubMini\"

    <Fact>
    Sub SaveWritesTheEditsAndThePlayerLinkEndsTheLauncherAndCloses()
        ' The programs are started before the UI run so the test can check that saving ends them;
        ' the Finally block ends any that are still running.
        Dim programs() As Diagnostics.Process = {Phone.StartProgram("Biotouch"), Phone.StartProgram("QuickDial")}
        Try
            Ui.Run(Sub()
                       Phone.Reset()
                       Dim f As Form1 = Phone.Start()
                       Ui.Click(f.pbCubeC0)
                       f.txtLAName.Text = "Dialer"
                       f.mnuHome.PerformClick()
                       ' After returning to the home view, clicking the second cube picture is
                       ' what lets the media hub fields below be edited.
                       Ui.Click(f.pbCubeB0)
                       f.cmbApp1.SelectedIndex = 1
                       f.txtMHname.Text = "Music"
                       f.mnuSave.PerformClick()
                       ' Single also proves that the save showed no other message, such as an
                       ' error, before the confirmation.
                       Assert.Contains("Your settings have been saved to your device.", Ui.Shown.Single())
                       Assert.True(f.IsDisposed)
                   End Sub)
            Assert.Equal("Dialer", Phone.GetValue(Launcher, "Name"))
            Assert.Equal("Music", Phone.GetValue(Hub & "App1_1", "Name"))
            ' Picking entry 1 in cmbApp1 shows up as a value of 1 in both SettingsType and Type
            ' under MediaType.
            Assert.Equal(1, CInt(Phone.GetValue(Hub & "MediaType", "SettingsType")))
            Assert.Equal(1, CInt(Phone.GetValue(Hub & "MediaType", "Type")))
            Dim player As String = CStr(Phone.GetValue(Hub & "App1_1", "Path"))
            Assert.EndsWith("wmplayer.exe", player)
            ' The link text is the path length plus 2 for its two quotes, then '#', then the
            ' quoted path; for example, "\Windows\wmplayer.exe" (21 characters) gives
            ' 23#"\Windows\wmplayer.exe".
            Assert.Equal((player.Length + 2) & "#""" & player & """", File.ReadAllText("/Windows/VJTarget.lnk"))
            ' Each started program must exit within 5 seconds of the save.
            Assert.All(programs, Sub(p) Assert.True(p.WaitForExit(5000)))
        Finally
            Phone.EndAll(programs)
        End Try
    End Sub

    <Fact>
    Sub SaveRefusesABlankMediaHubPathAndDiscardWritesNothing()
        Ui.Run(Sub()
                   Phone.Reset()
                   ' Blanking only App1_2's Path is enough to make the whole save fail.
                   Phone.SetValues(Hub & "App1_2", "Path", "")
                   Dim f As Form1 = Phone.Start()
                   f.txtLAName.Text = "Dialer"
                   f.mnuSave.PerformClick()
                   Assert.Contains("Error : Hub 2 Path is blank.", Ui.Shown.First())
                   ' The launcher name is still the reset value "Phone", so the refused save also
                   ' skipped the fields that were valid.
                   Assert.Equal("Phone", Phone.GetValue(Launcher, "Name"))
                   ' The phone is shut down before the second Reset, so the discard half starts
                   ' from fresh state.
                   Phone.Shutdown()

                   Phone.Reset()
                   f = Phone.Start()
                   f.txtLAName.Text = "Dialer"
                   f.cmbApp1.SelectedIndex = 1
                   f.mnuDiscard.PerformClick()
                   Assert.True(f.IsDisposed)
                   Assert.Equal("Phone", Phone.GetValue(Launcher, "Name"))
                   ' The player link file is only written by a save, so after a discard it must
                   ' not exist.
                   Assert.False(File.Exists("/Windows/VJTarget.lnk"))
               End Sub)
    End Sub

    <Fact>
    Sub SaveWithNoMediaHubIconsSavesTheRest()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   ' The media hub icon list is emptied after Start has loaded it, so Save runs
                   ' with no hub icons at all.
                   main.MySettings.MHicons.Clear()
                   f.txtLAName.Text = "Dialer"
                   f.mnuSave.PerformClick()
                   Assert.Contains("Your settings have been saved to your device.", Ui.Shown.Single())
               End Sub)
        ' This read happens after Ui.Run returns, so the value was really written to the registry
        ' and not only held in the form.
        Assert.Equal("Dialer", Phone.GetValue(Launcher, "Name"))
    End Sub
End Class
