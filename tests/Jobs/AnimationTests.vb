''' <summary>
''' Drives the animation tab through preview, write, deactivate and backup. It restarts the program
''' between steps to check that the enabled state is read back from the registry. AnimPath reads the
''' frame path Reset wrote as Path1 to Path18.
''' </summary>
Public Class AnimationTests
    Private Shared Function AnimPath(ByVal i As Integer) As String
        Return CStr(Phone.GetValue("Software\HTC\Biotouch\Biotouch", "Path" & i))
    End Function

    <Fact>
    Sub PreviewActivateAndDeactivateTheCustomAnimation()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   Ui.Click(f.pbCubeAnimPreview)
                   Dim before As Image = f.pbLargeCubeAnimPreview.Image
                   f.btnPreviewAnimation.PerformClick()
                   Assert.NotSame(before, f.pbLargeCubeAnimPreview.Image)
                   ' Previewing replaces the picture without showing any dialog.
                   Assert.Empty(Ui.Shown)

                   f.btnWriteCubeAnim.PerformClick()
                   Assert.Contains("The new animation has been written to the device and enabled.", Ui.Shown.Single())
                   For i As Integer = 1 To 18
                       ' Writing points every frame path at a new upper-case _TS file, and the
                       ' file is created in /Windows.
                       Assert.EndsWith("\BT_ANIM" & i & "_TS.BRN", AnimPath(i))
                       Assert.True(File.Exists("/Windows/BT_ANIM" & i & "_TS.BRN"))
                   Next
                   Assert.Equal("True", Phone.GetValue("Software\ValraVan\TouchSettings", "EnableCustomAnims"))
                   Assert.True(f.btnDeactiveCubeAnim.Enabled)
                   Phone.Shutdown()
                   ' A fresh Start keeps Deactivate enabled, so the state comes from what was
                   ' saved and not from the disposed form.
                   f = Phone.Start()
                   Assert.True(f.btnDeactiveCubeAnim.Enabled)
                   Ui.Click(f.pbCubeAnimPreview)

                   f.btnDeactiveCubeAnim.PerformClick()
                   Assert.Contains("Custom animations have been disabled.", Ui.Shown.Last())
                   For i As Integer = 1 To 18
                       ' Deactivating points the paths at upper-case BT_ANIM names without _TS,
                       ' not at the lower-case names Reset wrote.
                       Assert.EndsWith("\BT_ANIM" & i & ".BRN", AnimPath(i))
                   Next
                   Assert.Equal("False", Phone.GetValue("Software\ValraVan\TouchSettings", "EnableCustomAnims"))
                   Assert.False(f.btnDeactiveCubeAnim.Enabled)

                   f.btnBackupCubeFiles.PerformClick()
                   Assert.Contains("Not implemented", Ui.Shown.Last())
                   Phone.Shutdown()
                   f = Phone.Start()
                   Assert.False(f.btnDeactiveCubeAnim.Enabled)
               End Sub)
    End Sub
End Class
