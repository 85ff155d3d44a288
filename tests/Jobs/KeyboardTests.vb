''' <summary>
''' Checks that focus in a launcher field shortens the tab control by 80 and that losing focus
''' restores its height of 268.
''' </summary>
Public Class KeyboardTests
    <Fact>
    Sub FocusInALauncherFieldMakesRoomForTheKeyboard()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   Ui.Click(f.pbCubeC0)
                   Ui.Raise(f.txtLAName, "OnGotFocus", EventArgs.Empty)
                   Assert.Equal(268 - 80, f.TabControl1.Height)
                   Ui.Raise(f.txtLAName, "OnLostFocus", EventArgs.Empty)
                   Assert.Equal(268, f.TabControl1.Height)
               End Sub)
    End Sub
End Class
