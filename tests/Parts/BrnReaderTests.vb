''' <summary>
''' These tests exercise BrnReader: round trips of BRN files, loading PNG files from phone paths,
''' assembling the QuickDial, media hub and launcher faces from the phone's files, the cube-turn and
''' slide transitions, and writing animation frames to the registered paths. Each pixel check goes
''' through Phone.AssertShows. Failures are reported through the ByRef error string, and the tests
''' compare its exact text. The two helper members read a frame file's height from its header and
''' check the colour at one pixel.
''' </summary>
Public Class BrnReaderTests
    ''' <summary>
    ''' xUnit creates a new class instance for each test, so every test gets its own reader.
    ''' </summary>
    Private ReadOnly reader As New BrnReader

    Private Shared Function Solid(ByVal width As Integer, ByVal height As Integer, ByVal c As Color) As Bitmap
        Dim bmp As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(c)
        End Using
        Return bmp
    End Function

    <Fact>
    Sub BrnFilesRoundTripPadOddRowsAndRefuseOtherDepths()
        Dim colours() As Color = {Color.Red, Color.Lime, Color.Blue, Color.White, Color.FromArgb(200, 100, 50), Color.Black}
        Dim bmp As New Bitmap(3, 2)
        For i As Integer = 0 To 5
            ' For indexes 0 to 5, i Mod 3 gives the column and i \ 3 the row, filling a 3×2 bitmap
            ' in row order.
            bmp.SetPixel(i Mod 3, i \ 3, colours(i))
        Next
        Dim fileName As String = Path.Combine(Path.GetTempPath(), "odd.brn")
        Dim err As String = ""
        Assert.True(reader.BitmapToBRN(fileName, bmp, err), err)
        ' The 12-byte header is followed by two rows of 8 bytes each, so a row of three pixels is
        ' padded out to 8 bytes.
        Assert.Equal(12 + 2 * 8, New FileInfo(fileName).Length)
        ' Writing again replaces the file.
        Assert.True(reader.BitmapToBRN(fileName, bmp, err), err)

        Dim back As Bitmap = Nothing
        Assert.True(reader.FileAsBitmap(fileName, err, back), err)
        For i As Integer = 0 To 5
            ' Every pixel keeps its exact colour, including the mixed colour (200, 100, 50).
            Phone.AssertShows(back, i Mod 3, i \ 3, colours(i))
        Next

        ' A file short of its last bytes is still read.
        Dim bytes() As Byte = File.ReadAllBytes(fileName)
        ' Dropping the last 3 bytes cuts into the final row, yet the file still loads and the
        ' first pixel is intact.
        File.WriteAllBytes(fileName, bytes.Take(bytes.Length - 3).ToArray())
        Assert.True(reader.FileAsBitmap(fileName, err, back), err)
        Phone.AssertShows(back, 0, 0, Color.Red)

        ' Byte 10 of the header holds the colour depth, and any depth other than the one written
        ' is refused with its value in the message.
        bytes(10) = 8
        File.WriteAllBytes(fileName, bytes)
        Assert.False(reader.FileAsBitmap(fileName, err, back))
        Assert.Equal("Bad depth: 8", err)
    End Sub

    <Fact>
    Sub PngLoadsFromAPhonePathAndOtherFilesAreRefused()
        Directory.CreateDirectory(Phone.WindowsFolder)
        Phone.WritePng("/Windows/test_icon.png", 4, 4, Color.Lime)
        Dim bmp As Bitmap = Nothing
        Dim err As String = ""
        ' The phone-style backslash path is resolved to the /Windows folder where the PNG was
        ' written.
        Assert.True(reader.FileAsBitmap("\Windows\test_icon.png", err, bmp), err)
        Phone.AssertShows(bmp, 1, 1, Color.Lime)
        File.Delete("/Windows/test_icon.png")

        File.WriteAllText("/Windows/test_icon.gif", "GIF")
        Assert.False(reader.FileAsBitmap("\Windows\test_icon.gif", err, Nothing))
        ' The error message repeats the path exactly as it was given.
        Assert.Equal("Format not supported: \Windows\test_icon.gif", err)
        Assert.False(reader.FileAsBitmap("\Windows\none.png", err, Nothing))
        Assert.Equal("File not found: \Windows\none.png", err)
    End Sub

    <Fact>
    Sub FacesAreAssembledFromThePhonesFiles()
        Ui.Run(Sub()
                   Phone.Reset()
                   Phone.Start()
                   Dim face As Bitmap = Nothing
                   Dim err As String = ""

                   Assert.True(main.MyBrnReader.AssembleQDialBitmap(face, err), err)
                   Phone.AssertShows(face, 5, 5, Phone.QDColor)
                   Phone.AssertShows(face, 10 + 36, 11 + 38, Phone.AnnaColor)
                   Phone.AssertShows(face, 84 + 36, 88 + 38, Phone.QDColor)
                   ' After the background is renamed with the "Blue" prefix and the skin prefix is
                   ' set, the QuickDial face still assembles, so the lookup uses the prefixed file
                   ' name.
                   File.Move("/Windows/qd_bkgd.brn", "/Windows/Blueqd_bkgd.brn")
                   main.MySettings.ColorSkinPrefix = "Blue"
                   Assert.True(main.MyBrnReader.AssembleQDialBitmap(face, err), err)
                   Phone.AssertShows(face, 5, 5, Phone.QDColor)

                   Assert.True(main.MyBrnReader.AssembleMHMBitmap(face, err), err)
                   Phone.AssertShows(face, 5, 104, Phone.MHColors(0))
                   ' Rows 104 and 105 fall in different bands, so the second media hub band begins
                   ' at row 105.
                   Phone.AssertShows(face, 5, 105, Phone.MHColors(1))
                   Phone.AssertShows(face, 5, 210, Phone.MHColors(2))

                   Assert.True(main.MyBrnReader.AssembleAPLauncherBitmap(0, face, err), err)
                   Phone.AssertShows(face, 119, 159, Phone.PhoneIconColor)
                   Phone.AssertShows(face, 120, 0, Phone.MailIconColor)
                   Phone.AssertShows(face, 60, 200, Color.Black)

                   File.Delete("/Windows/mail.brn")
                   ' Losing a single icon's file makes the whole launcher face fail, and the
                   ' message names that file.
                   Assert.False(main.MyBrnReader.AssembleAPLauncherBitmap(0, face, err))
                   Assert.StartsWith("Couldn't load bitmap for icon ", err)
                   Assert.Contains("mail.brn", err)
               End Sub)
    End Sub

    <Fact>
    Sub CubeTurnsOnlyBetweenItsEndsAndSlideWindowStartsAtItsPercentage()
        Dim leftFace As Bitmap = Solid(240, 320, Color.Red)
        Dim rightFace As Bitmap = Solid(240, 320, Color.Blue)
        Dim frame As Bitmap = Nothing
        Dim err As String = ""
        ' The percentage maps to an angle of percent × 90 / 100, and only angles strictly between
        ' 0 and 90 are accepted: 0 gives 0 and 100 gives 90, so both are refused.
        Assert.False(reader.rotatedCubeFaceOn(leftFace, rightFace, frame, 0, err))
        Assert.Equal("Invalid rotation angle: 0", err)
        Assert.False(reader.rotatedCubeFaceOn(leftFace, rightFace, frame, 100, err))
        Assert.Equal("Invalid rotation angle: 90", err)
        Assert.True(reader.rotatedCubeFaceOn(leftFace, rightFace, frame, 50, err), err)
        ' At 50 percent (45 degrees), x = 100 still shows the left face and x = 140 already shows
        ' the right face.
        Phone.AssertShows(frame, 100, 160, Color.Red)
        Phone.AssertShows(frame, 140, 160, Color.Blue)

        Dim halves As Bitmap = Solid(240, 320, Color.Red)
        Using g As Graphics = Graphics.FromImage(halves)
            g.FillRectangle(Brushes.Lime, 120, 0, 120, 320)
        End Using
        Assert.True(reader.HorizontalSlideWindow(halves, rightFace, 50, frame, err))
        ' At 50 percent the window starts 120 pixels into the first image, so columns 0 to 119
        ' show its lime half and the second image follows after that.
        Phone.AssertShows(frame, 0, 10, Color.Lime)
        Phone.AssertShows(frame, 119, 10, Color.Lime)
        Phone.AssertShows(frame, 125, 10, Color.Blue)
    End Sub

    Private Shared Function FrameHeight(ByVal frame As String) As Integer
        ' A frame's height is the Int32 at byte offset 4 of its header.
        Return BitConverter.ToInt32(File.ReadAllBytes(frame), 4)
    End Function

    Private Sub AssertFrameShows(ByVal frame As String, ByVal c As Color)
        Dim bmp As Bitmap = Nothing
        Assert.True(reader.FileAsBitmap(frame, "", bmp))
        Phone.AssertShows(bmp, 5, 5, c)
    End Sub

    <Fact>
    Sub ExtendedAnimationWritesAFrameToEachOfTheThirtyThreePaths()
        Ui.Run(Sub()
                   Phone.Reset()
                   For i As Integer = 19 To 33
                       ' Paths 19 to 33 are registered so that the extended Slide animation has
                       ' all 33 frame paths to write to.
                       Phone.SetValues("Software\HTC\Biotouch\Biotouch", "Path" & i, "\Windows\bt_anim" & i & ".brn")
                   Next
                   Phone.Start()
                   Dim err As String = ""
                   Assert.True(main.MyBrnReader.CreateAnimation(BrnReader.animationTypes.Slide, True, err), err)
                   ' Paths 1-18 take each face's six full frames, 19-33 the five frames that slide down.
                   For i As Integer = 1 To 33
                       Assert.Equal(i <= 18, FrameHeight("/Windows/bt_anim" & i & ".brn") = 320)
                   Next
                   ' Eighteen full frames at six per face means three faces, so path 7 is the
                   ' first frame of the second face, which shows the media hub colour.
                   AssertFrameShows("/Windows/bt_anim7.brn", Phone.MHColors(0))
               End Sub)
    End Sub

    <Fact>
    Sub AnimationWritesAFrameToEachOfTheEighteenPathsAndNeedsEveryFace()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   Dim err As String = ""
                   Assert.True(main.MyBrnReader.CreateAnimation(BrnReader.animationTypes.Cube, True, err), err)
                   ' Paths 1-12 take each face's full frames, 13-18 the frames that slide down.
                   For i As Integer = 1 To 18
                       Assert.Equal(i <= 12, FrameHeight("/Windows/bt_anim" & i & ".brn") = 320)
                   Next
                   AssertFrameShows("/Windows/bt_anim5.brn", Phone.MHColors(0))

                   ' Clearing the first cube picture removes the QuickDial face image, and the
                   ' animation then refuses to build.
                   f.pbCubeA0.Image = Nothing
                   Assert.False(main.MyBrnReader.CreateAnimation(BrnReader.animationTypes.Cube, True, err))
                   Assert.Equal("No stored image for QuickDial cube face.", err)
               End Sub)
    End Sub
End Class
