Imports Microsoft.Win32

Public Class RegKeyTests
    ''' <summary>
    ''' Every test reads and writes only under this one test key.
    ''' </summary>
    Private Const Key As String = "Software\ValraVan\RegKeyTests"

    Public Sub New()
        ' xUnit runs this constructor before each test, so deleting the key tree keeps values from
        ' one test from leaking into the next.
        If Registry.LocalMachine.OpenSubKey(Key) IsNot Nothing Then Registry.LocalMachine.DeleteSubKeyTree(Key)
        main.MySettings = New Settings
    End Sub

    <Fact>
    Sub ValuesAreReadWithTheirDefaultsAndTypes()
        Phone.SetValues(Key, "Speed", 20, "Blank", "", "Debug", "True")
        Assert.Equal(20, New regKey(Key, "Speed", 12, False, "", , TypeCode.Int32).currentValue)
        ' A value that is missing yields the default passed in, converted to the requested type.
        Assert.Equal(12, New regKey(Key, "Missing", 12, False, "", , TypeCode.Int32).currentValue)
        ' An empty stored string is kept as "" instead of being replaced by the default.
        Assert.Equal("", New regKey(Key, "Blank", "x", False, "", , TypeCode.String).currentValue)
        Assert.Equal(True, New regKey(Key, "Debug", False, False, "", , TypeCode.Boolean).currentValue)
        ' A default of Nothing for a Boolean reads back as False.
        Assert.Equal(False, New regKey(Key, "Missing", Nothing, False, "", , TypeCode.Boolean).currentValue)
    End Sub

    <Fact>
    Sub OnlyDirtyRealKeysAreWritten()
        Phone.SetValues(Key, "Speed", 20)
        Dim speed As New regKey(Key, "Speed", 12, False, "", , TypeCode.Int32)
        Assert.False(speed.isDirty)
        speed.currentValue = Nothing
        ' Assigning Nothing does not mark the key dirty.
        Assert.False(speed.isDirty)
        Phone.SetValues(Key, "Speed", 25)
        ' A write with nothing dirty still returns True and leaves alone the 25 that was set
        ' directly.
        Assert.True(speed.writeToDisk())
        Assert.Equal(25, Phone.GetValue(Key, "Speed"))

        ' The string "30" is converted to the key's Int32 type, and it is stored as the number 30.
        speed.currentValue = "30"
        Assert.True(speed.isDirty)
        Assert.True(speed.writeToDisk())
        Assert.False(speed.isDirty)
        Assert.Equal(30, Phone.GetValue(Key, "Speed"))
        speed.currentValue = 40
        speed.Revert()
        ' Revert goes back to the last value written (30), not to the value first read (20).
        Assert.Equal(30, speed.currentValue)

        ' With the fourth argument True, the key ignores the stored 30, reads its default of 5,
        ' and its writes never reach the registry.
        Dim dummy As New regKey(Key, "Speed", 5, True, "", , TypeCode.Int32)
        Assert.Equal(5, dummy.currentValue)
        dummy.currentValue = 6
        Assert.True(dummy.writeToDisk())
        Assert.Equal(30, Phone.GetValue(Key, "Speed"))
    End Sub

    <Fact>
    Sub PathsAreSplitAndTheSkinPrefixStandsBeforeTheFileName()
        main.MySettings.ColorSkinPrefix = "Blue"
        Phone.SetValues(Key, "Short", "icon.png", "Full", "\Storage\icon.png")
        Dim fileOnly As New regKey(Key, "Short", "", False, "", , TypeCode.String, TriState.False, "\Windows\")
        ' With TriState.False only a file name is stored, and reading puts the folder and the skin
        ' prefix in front of it: icon.png becomes \Windows\Blueicon.png.
        Assert.Equal("\Windows\Blueicon.png", fileOnly.currentValue)
        fileOnly.writeToDisk("\Windows\Blueother.png")
        ' Writing strips both the folder and the "Blue" prefix, leaving just "other.png" in the
        ' registry.
        Assert.Equal("other.png", Phone.GetValue(Key, "Short"))
        Assert.Equal("\Windows\Blueother.png", fileOnly.currentValue)

        Dim fullPath As New regKey(Key, "Full", "", False, "", , TypeCode.String, TriState.True, "\Windows\")
        ' With TriState.True the stored full path is kept as it is.
        Assert.EndsWith("Storage\icon.png", CStr(fullPath.currentValue))
        fullPath.writeToDisk("\Windows\Blueother.png")
        ' A full-path key stores the path without the skin prefix.
        Assert.EndsWith("Windows\other.png", CStr(Phone.GetValue(Key, "Full")))
        Assert.Equal("other.png", main.splitPath("\Windows\other.png", pathOrFile.file))
    End Sub
End Class
