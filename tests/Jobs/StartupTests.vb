Public Class StartupTests
    <Fact>
    Sub StartUpReadsThePhoneAndBuildsTheFaces()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   Assert.Empty(Ui.Shown)
                   Assert.Equal("Detected Software: Vogue", f.lblDevice.Text)
                   Assert.Equal("APLauncher 1", f.cmbSelectedAPLauncher.Items(0))
                   Assert.Equal("Hub 1", f.txtMHname.Text)
                   Assert.Equal("Phone", f.txtLAName.Text)
                   Assert.Equal("Paris, FR", f.txtWeatherLocation.Text)
                   Phone.AssertShows(f.pbCubeA0.Image, 5, 5, Phone.QDColor)
                   Phone.AssertShows(f.pbCubeB0.Image, 5, 110, Phone.MHColors(1))
                   Phone.AssertShows(f.pbCubeC0.Image, 130, 5, Phone.MailIconColor)
               End Sub)
    End Sub
End Class
