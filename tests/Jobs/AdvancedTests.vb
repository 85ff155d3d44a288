''' <summary>
''' Checks that an advanced setting shows its text and value, that Commit writes it to the registry,
''' and that Revert brings back the last committed value.
''' </summary>
Public Class AdvancedTests
    <Fact>
    Sub ASettingShowsItsDescriptionAndValueAndEditsAreSavedOrReverted()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   f.TabControl1.SelectedTab = f.tpAdvanced
                   f.lbAdvancedSettings.SelectedIndex = 1
                   Assert.Equal("The speed, in frames per second, at which the cube rotates left and right", f.lblSettingInfo.Text)
                   ' The fixture writes no LeftRightFPS value, so 12 is the value the program
                   ' supplies itself.
                   Assert.Equal("12", f.txtSettingValue.Text)

                   f.txtSettingValue.Text = "20"
                   f.btnCommitAdvanced.PerformClick()
                   Assert.Contains("Values have been saved.", Ui.Shown.Last())
                   Assert.Equal(20, CInt(Phone.GetValue("Software\HTC\Biotouch\Biotouch", "LeftRightFPS")))

                   f.txtSettingValue.Text = "30"
                   ' Typing updates the setting at once, before any commit.
                   Assert.Equal(30, CInt(main.MySettings.LeftRightFPS.currentValue))
                   f.btnRevertAdvanced.PerformClick()
                   Assert.Contains("Values have been restored.", Ui.Shown.Last())
                   ' Revert goes back to 20, the committed value, not to the fixture's starting
                   ' 12.
                   Assert.Equal(20, CInt(main.MySettings.LeftRightFPS.currentValue))
               End Sub)
    End Sub
End Class
