Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports Microsoft.WindowsMobile.PocketOutlook

''' <summary>
''' The phone as a test fixture: the registry values one launcher version (Vogue) writes, the files
''' they name in \Windows, and the contact store; then the program's classes made as Sub Main makes
''' them after its expiry check.
''' </summary>
Friend Module Phone
    ''' <summary>
    ''' Root folder for every fixture file, written with forward slashes; Reset links the lower- and
    ''' upper-case spellings to it, so a path in another case reaches the same files.
    ''' </summary>
    Public Const WindowsFolder As String = "/Windows"
    ''' <summary>
    ''' Each picture in the fixture gets its own solid colour, so AssertShows can tell from one
    ''' rendered pixel which file the program drew; MHColors(i - 1) belongs to media hub band i.
    ''' </summary>
    Public ReadOnly QDColor As Color = Color.FromArgb(0, 0, 128)
    Public ReadOnly MHColors() As Color = {Color.Red, Color.Lime, Color.Blue}
    Public ReadOnly PhoneIconColor As Color = Color.Yellow
    Public ReadOnly MailIconColor As Color = Color.Magenta
    Public ReadOnly AnnaColor As Color = Color.FromArgb(0, 255, 255)
    Public ReadOnly SmallIconColor As Color = Color.Orange

    ''' <summary>The folder of the program and the contact store (the tests' output folder).</summary>
    Function AppFolder() As String
        ' Uses the folder of the assembly that defines Contact, so Contacts.xml and anna.png are
        ' written beside the program the tests load.
        Return Path.GetDirectoryName(GetType(Contact).Assembly.Location)
    End Function

    ''' <summary>
    ''' Rebuilds the fixture from nothing so that each test starts from the same state: it removes
    ''' both registry trees and the whole /Windows folder, then writes the values and the pictures
    ''' they name. Ui.Run does not call it, so each test calls it first.
    ''' </summary>
    Sub Reset()
        For Each key As String In {"Software\HTC", "Software\ValraVan"}
            ' OpenSubKey is checked first because DeleteSubKeyTree throws when the key is absent,
            ' as it is on the first run.
            If Registry.LocalMachine.OpenSubKey(key) IsNot Nothing Then Registry.LocalMachine.DeleteSubKeyTree(key)
        Next
        If Directory.Exists(WindowsFolder) Then Directory.Delete(WindowsFolder, True)
        Directory.CreateDirectory(WindowsFolder)
        For Each other As String In {"/windows", "/WINDOWS"}
            ' The file system is case-sensitive here, so the other spellings are made symbolic
            ' links to the one real folder. A link made on an earlier run survives the delete
            ' above and is found by Directory.Exists, so it is not made again.
            If Not Directory.Exists(other) Then Diagnostics.Process.Start("ln", "-s " & WindowsFolder & " " & other).WaitForExit()
        Next
        For Each stale As String In {"log.txt", "MediaHubMini.ptc"}
            ' File.Delete does nothing for a missing file, so leftovers from an earlier run are
            ' removed without a check.
            File.Delete(Path.Combine(AppFolder(), stale))
        Next

        SetValues("Software\HTC\Biotouch", "BioTouch Ver", "2.0.28554", "MediaHubMini", "2.0.28554", "APLauncher", "2.0.28498")
        SetValues("Software\HTC\Biotouch\Biotouch", "Cube3", 1, "App3", "APLauncher \Windows\CustAPLauncher0.exe")
        For i As Integer = 1 To 18
            SetValues("Software\HTC\Biotouch\Biotouch", "Path" & i, "\Windows\bt_anim" & i & ".brn")
        Next
        ' The two launcher icons sit side by side: App0 spans x 0 to 119 and App1 spans x 120 to
        ' 239 (xPos plus Width), both 160 high.
        SetValues("Software\HTC\Biotouch\CustAPLauncher0\App0", "Name", "Phone", "Path", "\Windows\cprog.exe", "Param", "-dial",
                  "IconPath", "\Windows\phone.png", "IconPressPath", "\Windows\phone_HL.png", "Type", 0, "xPos", 0, "yPos", 0, "Width", 120, "Height", 160)
        SetValues("Software\HTC\Biotouch\CustAPLauncher0\App1", "Name", "Mail", "Path", "\Windows\tmail.exe", "Param", "-service SMS",
                  "IconPath", "\Windows\mail.brn", "IconPressPath", "\Windows\mail_HL.brn", "Type", 0, "xPos", 120, "yPos", 0, "Width", 120, "Height", 160)
        For i As Integer = 1 To 3
            SetValues("Software\HTC\Biotouch\MediaHubMini\App1_" & i, "Name", "Hub " & i, "Path", "\Windows\hub" & i & ".exe", "Param", "",
                      "IconPath", "\Windows\hub" & i & ".brn", "IconPressPath", "\Windows\hub" & i & "_p.brn",
                      "IconPlayingPath", "\Windows\hub" & i & "_play.brn", "IconPlayingPressPath", "\Windows\hub" & i & "_playp.brn")
            For Each suffix As String In {"", "_p", "_play", "_playp"}
                ' Each hub band gets four files, one per state, all in that band's colour.
                WriteBrn("/Windows/hub" & i & suffix & ".brn", 240, 105, MHColors(i - 1))
            Next
        Next
        SetValues("Software\HTC\Biotouch\MediaHubMini\MediaType", "SettingsType", 0, "Type", 0)
        SetValues("Software\HTC\HTCHome\Weather\Settings", "AutoDownload", 1, "RoamDownload", 0, "Celsius", "1",
                  "Location", "Paris, FR", "LocationCode", "EUR|FR|FR001|PARIS")
        For i As Integer = 0 To 8
            ' Quick-dial slots 0 to 8. Slot 0 holds contact id 7, slot 4 holds id 9, and the rest
            ' hold 0 (empty). Ids 7 and 9 match the contacts written to Contacts.xml below.
            SetValues("Software\HTC\Quickdial\Contacts", i.ToString(), If(i = 0, 7, If(i = 4, 9, 0)))
        Next

        WriteBrn("/Windows/qd_bkgd.brn", 240, 320, QDColor)
        WritePng("/Windows/phone.png", 120, 160, PhoneIconColor)
        WritePng("/Windows/phone_HL.png", 120, 160, PhoneIconColor)
        WriteBrn("/Windows/mail.brn", 120, 160, MailIconColor)
        WriteBrn("/Windows/mail_HL.brn", 120, 160, MailIconColor)
        ' The small icon files are written here, but no registry value set in Reset names them.
        WriteBrn("/Windows/smallicon.BRN", 60, 60, SmallIconColor)
        WriteBrn("/Windows/smallicon_HL.BRN", 60, 60, SmallIconColor)
        ' The picture for contact 7, which Contacts.xml names by file name alone, relative to
        ' AppFolder.
        WritePng(Path.Combine(AppFolder(), "anna.png"), 200, 150, AnnaColor)
        File.WriteAllText(Path.Combine(AppFolder(), "Contacts.xml"),
            "<contacts><contact id=""7"" fileAs=""Smith, Anna"" lastName=""Smith"" mobile=""07700 900123"" picture=""anna.png"" />" &
            "<contact id=""9"" fileAs=""Jones, Bob"" lastName=""Jones"" mobile=""07700 900456"" /></contacts>")
    End Sub

    ''' <summary>Name, value pairs under one HKLM key; Integer values are stored as DWORD.</summary>
    Sub SetValues(ByVal key As String, ByVal ParamArray nameValues() As Object)
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(key)
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                ' Pairs are read two at a time, so nameValues needs an even length; a trailing
                ' name without a value makes nameValues(i + 1) throw IndexOutOfRangeException.
                k.SetValue(CStr(nameValues(i)), nameValues(i + 1))
            Next
        End Using
    End Sub

    Function GetValue(ByVal key As String, ByVal name As String) As Object
        Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(key)
            ' Returns Nothing both when the key is missing and when the value is, so tests can
            ' check a deleted value with Assert.Null.
            Return If(k Is Nothing, Nothing, k.GetValue(name))
        End Using
    End Function

    ''' <summary>A BRN file of one colour: 12-byte header, then RGB565 rows padded to 4 bytes.</summary>
    Sub WriteBrn(ByVal fileName As String, ByVal width As Integer, ByVal height As Integer, ByVal c As Color)
        ' Packs the colour into 16 bits: 5 bits of red, 6 of green and 5 of blue. For Color.Red
        ' (255, 0, 0) this gives 31 << 11 = 63488.
        Dim pixel As Integer = ((CInt(c.R) >> 3) << 11) Or ((CInt(c.G) >> 2) << 5) Or (CInt(c.B) >> 3)
        ' Rounds each row up to a multiple of 4 bytes: width 61 gives 122 bytes of pixels and
        ' rowBytes 124, so 2 zero bytes follow each row. Every width used here is even, so no
        ' padding is written.
        Dim rowBytes As Integer = ((width * 2 + 3) \ 4) * 4
        Using w As New BinaryWriter(File.Create(fileName))
            ' Width and height are written as 32-bit integers, then 1 and 16 as 16-bit values, 12
            ' bytes in all.
            w.Write(width) : w.Write(height) : w.Write(CShort(1)) : w.Write(CShort(16))
            For y As Integer = 1 To height
                For x As Integer = 1 To width
                    ' CUShort keeps each pixel to two bytes; writing the Integer itself would
                    ' write four.
                    w.Write(CUShort(pixel))
                Next
                If rowBytes > width * 2 Then w.Write(New Byte(rowBytes - width * 2 - 1) {})
            Next
        End Using
    End Sub

    Sub WritePng(ByVal fileName As String, ByVal width As Integer, ByVal height As Integer, ByVal c As Color)
        ' The PNG is encoded into memory first and then written to the file in one call; all three
        ' objects are disposed when the block ends.
        Using bmp As New Bitmap(width, height), g As Graphics = Graphics.FromImage(bmp), ms As New MemoryStream()
            g.Clear(c)
            bmp.Save(ms, ImageFormat.Png)
            File.WriteAllBytes(fileName, ms.ToArray())
        End Using
    End Sub

    ''' <summary>A running program of the given file name (a copy of sleep).</summary>
    Function StartProgram(ByVal name As String) As Diagnostics.Process
        Dim exe As String = Path.Combine(Path.GetTempPath(), name)
        ' Copies sleep under the given name so the running process is listed under that name,
        ' which is what the kill-by-name code searches for.
        File.Copy("/bin/sleep", exe, True)
        Diagnostics.Process.Start("chmod", "+x " & exe).WaitForExit()
        ' A 60-second sleep outlives any test; EndAll kills whatever is still running.
        Dim p As Diagnostics.Process = Diagnostics.Process.Start(exe, "60")
        ' Gives the new process time to start before the caller looks it up by name.
        Threading.Thread.Sleep(200)
        Return p
    End Function

    Sub EndAll(ByVal programs() As Diagnostics.Process)
        For Each p As Diagnostics.Process In programs
            ' Skips processes that have already ended, such as those the code under test killed.
            If Not p.HasExited Then p.Kill()
        Next
    End Sub

    ''' <summary>What Sub Main does after its expiry check, then the start-up that activating the form runs.</summary>
    Function Start() As Form1
        ' Each call replaces every shared object in main with a new one, so calling Start again
        ' after Shutdown builds the settings and form afresh.
        main.MyBrnReader = New BrnReader
        main.MySettings = New Settings
        main.outlookSession = New OutlookSession
        main.outlookContacts = main.outlookSession.Contacts.Items
        main.frmMain = New Form1
        main.frmMain.Show()
        ' Calls OnActivated by reflection so the activation start-up runs on this thread and
        ' finishes before Start returns.
        Ui.Raise(main.frmMain, "OnActivated", EventArgs.Empty)
        Return main.frmMain
    End Function

    Sub Shutdown()
        ' ToList copies the collection first, because disposing a form removes it from
        ' Application.OpenForms and would break the enumeration.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        ' Clears the shared reference so that nothing reaches the disposed form before the next
        ' Start.
        main.frmMain = Nothing
    End Sub

    ''' <summary>Asserts that a picture shows colour c at x, y (to RGB565 precision).</summary>
    Sub AssertShows(ByVal img As Image, ByVal x As Integer, ByVal y As Integer, ByVal c As Color)
        Dim p As Color = CType(img, Bitmap).GetPixel(x, y)
        ' RGB565 drops the low 3 bits of red and blue and the low 2 bits of green, so a drawn
        ' channel can differ from the original by up to 7 or 3; the tolerances of 8 and 4 cover
        ' that.
        Assert.True(Math.Abs(CInt(p.R) - c.R) <= 8 AndAlso Math.Abs(CInt(p.G) - c.G) <= 4 AndAlso Math.Abs(CInt(p.B) - c.B) <= 8,
                    String.Format("at {0},{1}: {2}, expected {3}", x, y, p, c))
    End Sub
End Module
