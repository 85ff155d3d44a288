''' <summary>
''' Builds one launcher cube from the registry and saves it back. The constructor reads the Biotouch
''' App value for the cube index and splits it at the first space into a label and an executable
''' path. It strips the folder and extension to get a key name, then opens an APLauncher over
''' Software\HTC\Biotouch plus that name; the old format uses a fixed APLauncher key instead. commit
''' saves the icons first, then the App value.
''' </summary>
Public Class Cube
    Private m_cubetype As CubeTypes  'enumerator used for indexing purposes (MHM, APLauncher, Followme)
    Private m_executable As String 'used for APLauncher custom cubes.
    Private m_regkeyName As String

    'For following me type strips
    Private AppRegKey As regKey
    Private AnimKey As regKey

    Public AL As APLauncher = Nothing

    Public Function commit() As Boolean
        Dim saved As Boolean = True

        ' And does not short-circuit, so the App value is still written when saving the icons
        ' fails; the result is True only if both succeed.
        saved = AL.commit
        saved = saved And AppRegKey.writeToDisk
        Return saved
    End Function

    Public Property Executable() As String
        Get
            Return m_executable
        End Get
        Set(ByVal value As String)
            ' The value is written with the APLauncher label in front, giving the same
            ' first-word-then-path shape that the constructor splits.
            AppRegKey.currentValue = "APLauncher " & value
        End Set
    End Property

    Public Sub New(ByVal cubeIndex As Integer, ByVal cubetype As CubeTypes)
        ' For these two types the error is reported and the constructor returns at once, so every
        ' field keeps its default.
        If cubetype = CubeTypes.MediaHubMini Or cubetype = CubeTypes.QuickDial Then
            errorHandler(True, "Not implemented - create cube type " & cubetype.ToString & "!", "", 5, Nothing)
            Exit Sub
        End If

        m_cubetype = cubetype

        If cubetype = CubeTypes.APLauncherOldFormat Then
            AL = New APLauncher("Software\HTC\Biotouch\APLauncher", CubeTypes.APLauncherOldFormat)
            ' The default path numbers custom launchers from the cube index less 3, so cube 3
            ' defaults to CustAPLauncher0.exe and cube 4 to CustAPLauncher1.exe.
            AppRegKey = New regKey("Software\HTC\Biotouch\Biotouch", "App" & cubeIndex.ToString.Trim, cubetype.ToString & " \Windows\CustAPLauncher" & (cubeIndex - 3).ToString & ".exe", True, "", "This is an unknown setting value.", TypeCode.Object, TriState.UseDefault, "")
            m_executable = "\Windows\APLauncher.exe"
            m_regkeyName = "APLauncher"
        Else
            AppRegKey = New regKey("Software\HTC\Biotouch\Biotouch", "App" & cubeIndex.ToString.Trim, cubetype.ToString & " \Windows\CustAPLauncher" & (cubeIndex - 3).ToString & ".exe", False, "", "This is an unknown setting value.", TypeCode.String, TriState.UseDefault, "")
            'evaluate to see if the registry key points at our own reg key, the old APLauncher Reg key, or a custom executble
            ' Only the first space splits, so a path with spaces stays whole.
            Dim AppRegKeyPath As String() = Split(AppRegKey.currentValue, " ", 2)

            ' A value with no space splits into a single element with upper bound 0, so there is
            ' no path to read.
            If AppRegKeyPath.GetUpperBound(0) < 1 Then
                errorHandler(True, "Invalid Registry Key to define APLauncher Cube at " & AppRegKey.KeyName & "\" & AppRegKey.valueName, "", 5, Nothing)
                Exit Sub
            End If


            m_executable = AppRegKeyPath(1) 'e.g. \windows\apaccess.exe
            Dim dotPos As Integer = m_executable.LastIndexOf(".")
            If dotPos = -1 Then
                errorHandler(True, "Could fine no dot in executable filename at " & AppRegKey.KeyName & "\" & AppRegKey.valueName, "", 5, Nothing)
                Exit Sub
            End If
            ' For \windows\apaccess.exe the extension is .exe, the file part is apaccess.exe, and
            ' the key name becomes apaccess.
            Dim exeType As String = m_executable.Substring(m_executable.LastIndexOf("."))  'e.g. .exe
            m_regkeyName = splitPath(m_executable, pathOrFile.file) 'e.g. apaccess.exe
            m_regkeyName = Replace(m_regkeyName, exeType, "") 'format is apaccess

            writeToLog("Created New APLauncher Cube (" & cubeIndex.ToString & ") - Exe is " & m_executable & " and reg key alone is " & m_regkeyName)
            AL = New APLauncher("Software\HTC\Biotouch\" & m_regkeyName, CubeTypes.APLauncher)
        End If

        
    End Sub


End Class
