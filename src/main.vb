Imports System.Math
Imports TouchSettings.ProcessManager
Imports System.Runtime.InteropServices


Module main

    '   **** GLOBAL VARIABLES ****
    Public MyBrnReader As TouchSettings.BrnReader
    Public outlookSession As Microsoft.WindowsMobile.PocketOutlook.OutlookSession
    Public outlookContacts As Microsoft.WindowsMobile.PocketOutlook.ContactCollection
    Public Const version As String = "2.25"

    Public frmMain As Form1
    Public MySettings As Settings

    Enum Sounds
        CLICK = 1
    End Enum

    Enum pathOrFile
        file = 0
        path = 1
    End Enum

    ''' <summary>
    ''' Beta expiry day; itsTimeYouWereGoing stops the program once today is on or after this day.
    ''' </summary>
    Public byebye As Date = CDate("2008-3-10")

    Sub Main()
        Try
            MyBrnReader = New BrnReader
            ' Settings must exist before anything logs or reports an error: writeToLog does
            ' nothing while MySettings is Nothing, and errorHandler reads its debug flag.
            MySettings = New Settings

            writeToLog(">> PROGRAM STARTED")
            writeToLog("Executable v" & version)
            ' The expiry check runs before the Outlook session is opened and before the main form
            ' is created.
            itsTimeYouWereGoing()

            outlookSession = New Microsoft.WindowsMobile.PocketOutlook.OutlookSession
            ' findContact searches this collection, so it must be set before any contact lookup.
            outlookContacts = outlookSession.Contacts.Items

            frmMain = New Form1
            Application.Run(frmMain)
        Catch ex As Exception
            ' Any failure during startup, including one from inside Application.Run, ends up here
            ' and is shown to the user.
            errorHandler(True, ex.Message, "Caught in sub Main()", 8)
        End Try

    End Sub


    Sub errorHandler(ByVal displayError As Boolean, ByVal errorText As String, Optional ByVal additionalInfo As String = "", Optional ByVal severity As Integer = 5, Optional ByVal theException As Exception = Nothing)
        Try

            Dim txt As String = errorText
            If additionalInfo <> "" Then
                errorText &= vbCrLf & "(" & additionalInfo & ")"
            End If

            ' Exception details go into txt only. The log always gets txt, but the dialog shows it
            ' only in debug mode.
            If Not theException Is Nothing Then
                txt &= vbCrLf & "[" & theException.Message & vbCrLf & vbCrLf & theException.StackTrace & "]"
            End If

            If MySettings.TSdebugMode.currentValue = True Then
                errorText = txt
            End If

            'display a dialog box?
            writeToLog("ERROR: " & txt)
            If displayError = True Then
                Dim myDialog As New frmDisplayMessage(errorText, "An Error Occurred:", "Touch Settings")
                myDialog.ShowDialog()
                myDialog.Dispose()
                ' Once the modal dialog closes, the main form is repainted so no leftover dialog
                ' area stays on screen.
                If frmMain IsNot Nothing AndAlso frmMain.Focused Then
                    frmMain.BringToFront()
                    frmMain.Refresh()
                    Application.DoEvents()
                End If
            End If
        Catch ex As Exception
            ' This uses MsgBox rather than calling errorHandler again, so a failure here cannot
            ' recurse.
            MsgBox("Error in Error Handler! (oops) " & ex.Message)
        End Try
    End Sub

    Sub displayMessage(ByVal txtMessage As String, Optional ByVal txtheading As String = "Information:", Optional ByVal txtTitle As String = "Touch Settings")
        Try
            Dim myDialog As New frmDisplayMessage(txtMessage, txtheading, txtTitle)
            myDialog.ShowDialog()
            myDialog.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Function killBiotouchProcesses()
        Dim answer As Boolean = False
        ' Or does not short-circuit, so every process name is tried even after one has already
        ' been killed.
        answer = answer Or killProcessIfRunning("Biotouch.exe")
        answer = answer Or killProcessIfRunning("MediaHubMini.exe")
        answer = answer Or killProcessIfRunning("APLauncher.exe")
        answer = answer Or killProcessIfRunning("CustAPLauncher.exe")
        answer = answer Or killProcessIfRunning("QuickDial.exe")
        Return answer
    End Function

    ''' <summary>
    ''' Ends every bto_* process, so that none of them holds a BRN file that is about to be rewritten.
    ''' </summary>
    Function killGarnoliaProcesses() As Boolean
        Dim answer As Boolean = False
        For Each proc As ProcessManager.Process In ProcessManager.Process.GetProcesses()
            If proc.ToString().ToUpper().StartsWith("BTO_") Then
                writeToLog("Terminating process: " & proc.ToString())
                proc.Kill()
                answer = True
            End If
        Next
        Return answer
    End Function

    Function killProcessIfRunning(ByVal txtProcessName As String) As Boolean
        'this taken from the http://www.OpenNETCF.org
        Dim ProcessList() As ProcessManager.Process = ProcessManager.Process.GetProcesses()
        Dim proc As ProcessManager.Process
        For Each proc In ProcessList
            ' Names are compared case-insensitively. Only the first matching process is killed
            ' before returning.
            If proc.ToString().ToUpper() = txtProcessName.ToUpper Then
                writeToLog("Terminating process: " & txtProcessName)
                proc.Kill()
                Return True
            End If
        Next
        Return False
    End Function

    'end near enough code


    Function findContact(ByVal field As String, ByVal value As String, ByRef contact As Microsoft.WindowsMobile.PocketOutlook.Contact) As Boolean
        Dim tb As System.ComponentModel.PropertyDescriptor = _
                   System.ComponentModel.TypeDescriptor.GetProperties(GetType(Microsoft.WindowsMobile.PocketOutlook.Contact))(field)
        Dim index As Integer = outlookContacts.Find(tb, value)
        'A negative number means the named field was not found.
        If index = -1 Then
            Return False
        End If
        ' When nothing matches, the ByRef contact is left unchanged and the function returns
        ' False.
        contact = outlookContacts(index)
        Return True
    End Function

    Sub bitmapToPictureBox(ByRef pb As PictureBox, _
   ByRef bp As Bitmap)
        'Try to copy the picture to the PictureBox,
        '       after clearing the old one. 
        Try
            ' A clone is assigned, so the picture box does not depend on bp staying alive after
            ' this call.
            pb.Image = bp.Clone
        Catch ex As Exception
            errorHandler(True, "Error making display preview image: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For example, "\Windows\a.exe" gives "a.exe" for file and "\Windows" for path.
    ''' </summary>
    Function splitPath(ByVal txtInputPath As String, ByVal pof As pathOrFile) As String
        Dim fi As New System.IO.FileInfo(txtInputPath)
        Dim returnText As String = ""
        Select Case pof
            Case pathOrFile.file
                returnText = fi.Name
            Case pathOrFile.path
                returnText = fi.DirectoryName
        End Select
        Return returnText
    End Function

    ''' <summary>
    ''' For example, ("\a", "b") and ("\a\", "b") both give "\a\b", ("", "b") gives "b", and ("\a",
    ''' "") gives "".
    ''' </summary>
    Function combinePath(ByVal txtFilePath As String, ByVal txtFileName As String) As String
        ' Purpose:  To take a file's path and name, and filename on its own, and
        '               put them together for usage elsewhere (eg opening)
        '           Essentially, it's paranoic-proof for a number of different situations.

        ' 1. See if the path is empty... 
        If txtFilePath.Trim = "" Then
            Return txtFileName
        End If
        ' 2. if the filename is empty ..
        If txtFileName.Trim = "" Then
            Return ""
        End If
        ' ok so neither of the components is empty, so now we have to splice them together.
        ' the problem is that sometimes there is no leading or trailing backslash on either one.
        ' we are assuming that thee can never be TWO backslashes on either side of the 'join' 
        If txtFilePath.EndsWith("\") Or txtFileName.StartsWith("\") Then
            ' if the file path ENDS with a backslash, then there cann't be one at the start of th
            ' file name.. right?
            Return txtFilePath & txtFileName
        Else
            Return txtFilePath & "\" & txtFileName
        End If
    End Function

    ''' <summary>
    ''' This pumps the message queue tix times rather than waiting a fixed time, so the real delay
    ''' depends on how busy the queue is.
    ''' </summary>
    Sub sleepFor(ByVal tix As Integer)
        'do the old sleep thing
        Dim i As Integer
        For i = 1 To tix
            Application.DoEvents()
        Next
    End Sub

    Function GetAppPath() As String
        ' Purpose:  Replacement for App.Path in VB6 (return here includes trailing backslash "\")

        Dim strPathTemp As String
        Dim strPath As String

        ' Callers append file names directly to this result, for example "log.txt" or "sounds\",
        ' which relies on the trailing backslash.
        strPathTemp = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName)

        strPath = strPathTemp
        If Right(strPathTemp, 1) <> "\" Then
            strPath = strPath & "\"
        End If
        Return strPath
    End Function

    Function fileExists(ByVal txtPath)
        Return IO.File.Exists(txtPath)
    End Function

    Sub writeToLog(ByVal txtLogLine As String)
        If MySettings Is Nothing Then
            Exit Sub
        Else
            ' Logging happens only in local debug mode. Each line is appended as "<time>~:~
            ' <text>".
            If MySettings.TSlocalDebugMode = False Then
                Exit Sub
            End If
        End If
        Try
            Dim logfile As String = GetAppPath() & "log.txt"
            SaveTextToFile(Now.ToLongTimeString & "~:~ " & txtLogLine & vbCrLf, _
                        logfile, , True)
        Catch ex As Exception
            'do nothing; this is just an attempt to write to the log!
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the file cannot be opened or written.
    ''' </summary>
    Public Function SaveTextToFile(ByVal strData As String, _
                ByVal FullPath As String, _
       Optional ByRef ErrInfo As String = "", Optional ByVal DoAppend As Boolean = False) _
                                                                      As Boolean
        Dim bAns As Boolean = False
        Dim objReader As System.IO.StreamWriter
        Try
            objReader = New System.IO.StreamWriter(FullPath, DoAppend)
            objReader.Write(strData)
            objReader.Close()
            bAns = True
        Catch Ex As Exception
            ErrInfo = Ex.Message

        End Try
        Return bAns
    End Function

    ''' <summary>
    ''' An empty file and a failed read both return "", so use ErrInfo to tell them apart.
    ''' </summary>
    Function ReadTextFileContents(ByVal FullPath As String, _
       Optional ByRef ErrInfo As String = "") As String
        Dim strContents As String
        Dim objReader As System.IO.StreamReader
        Try
            objReader = New System.IO.StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents
        Catch Ex As Exception
            If objReader IsNot Nothing Then objReader.Close()
            ErrInfo = Ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Attributes are reset to Normal first so read-only or system files can be deleted. Returns
    ''' True whenever the file exists, even when delete is False.
    ''' </summary>
    Function nukeFileAttributes(ByVal txtFilename As String, ByVal delete As Boolean) As Boolean
        Dim theFile As IO.FileInfo
        theFile = New IO.FileInfo(txtFilename)
        If theFile.Exists Then
            theFile.Attributes = IO.FileAttributes.Normal
            theFile.Refresh()
            If delete = True Then
                theFile.Delete()
            End If
            Return True
        End If
        Return False
    End Function

    Sub patchOldMHM()
        If MHMexeNeedsPatch() Then
            writeToLog("MediaHubMini.exe needs patching; attempting to patch file...")
            Try
                ' The running program is stopped first so its exe can be renamed and replaced.
                killProcessIfRunning("MediaHubMini.exe")
                sleepFor(10000)

                ' MoveTo fails if the target name already exists, so any earlier backup is removed
                ' first.
                Dim oldFile As New System.IO.FileInfo("\windows\MediaHubMini.old")
                'Try to delete the old file
                If oldFile.Exists Then
                    oldFile.Attributes = IO.FileAttributes.Normal
                    oldFile.Refresh()
                    oldFile.Delete()
                    writeToLog("Deleted stagnant mediahubmini.old")
                End If

                Dim currentExe As New IO.FileInfo("\windows\MediaHubMini.exe")
                ' Read-only and system attributes must be cleared before the file can be moved.
                currentExe.Attributes = IO.FileAttributes.Normal
                currentExe.Refresh()
                currentExe.MoveTo("\windows\MediaHubMini.old")
                writeToLog("Backed up EXE to OLD")

                sleepFor(500)
                Dim newExe As New IO.FileInfo(GetAppPath() & "MediaHubMini.ptc")
                If newExe.Exists Then
                    newExe.Attributes = IO.FileAttributes.Normal
                    newExe.Refresh()

                    ' Overwrite is True in case a file of this name has reappeared since the
                    ' rename.
                    Dim x As IO.FileInfo = newExe.CopyTo("\windows\MediaHubMini.exe", True)
                    writeToLog("Overwrote EXE from PTC")
                    ' The copied file gets the read-only and system attributes that were cleared
                    ' from the original.
                    x.Attributes = IO.FileAttributes.ReadOnly Or IO.FileAttributes.System

                    writeToLog("Re-applied R/S attributes")
                    errorHandler(True, "A file, MediaHubMini.exe, has been upgraded to work with this program.  The old file has been saved as \Windows\MediaHubMini.old")
                Else
                    ' Nothing replaces the exe, so the original is put back as it was.
                    currentExe.MoveTo("\windows\MediaHubMini.exe")
                    currentExe.Attributes = IO.FileAttributes.ReadOnly Or IO.FileAttributes.System
                    errorHandler(True, "Error - couldn't find MediaHubMini.ptc")
                End If
            Catch ex As Exception
                errorHandler(True, "You have a program on your device that needs changing - \Windows\MediaHubMini.exe  " & _
                                    "Unfortunately it could not be updated for the following reason: " & vbCrLf & _
                                    ex.Message.ToString)
            End Try
        End If
    End Sub

    Private Function MHMexeNeedsPatch() As Boolean
        'Check the exe file is the "right one!"

        Dim oldexe As New IO.FileInfo("\Windows\mediahubmini.exe")
        ' 1.04     MediaHubMini.exe     42736
        ' 1.05     MediaHubMini.exe     51152
        ' 1.06     MediaHubMini.exe     59568
        If oldexe.Exists AndAlso (oldexe.Length = 51152) Then
            Return True
        End If
        Return False
    End Function

    Sub itsTimeYouWereGoing()
        Dim myYear, myMonth, myDay As Integer
        myYear = Now.Year
        myMonth = Now.Month
        myDay = Now.Day

        ' DateDiff counts the day boundaries from now to the expiry day. Below 1 means the expiry
        ' day has arrived or passed.
        If DateAndTime.DateDiff(DateInterval.Day, Now, byebye) < 1 Then
            errorHandler(True, "This beta has expired - please download a new copy from www.valravan.com")
            killProcessIfRunning("TouchSettings.exe")
            Application.Exit()
        End If
    End Sub

    ' ******** playSound etc. ********

    Private Sub PlaySoundFile(ByVal soundFile As String, ByVal waitForEnd As Boolean)

        Const SND_SYNC As Integer = &H0
        Const SND_ASYNC As Integer = &H1
        Const SND_NODEFAULT As Integer = &H2
        Const SND_MEMORY As Integer = &H4
        ' SND_ASYNC makes the call return at once instead of waiting for the sound to finish.
        WCE_PlaySound(soundFile, IntPtr.Zero, SND_FILENAME Or SND_ASYNC)
        ' new version of playing them with no waiting.
    End Sub

    Sub playSound(ByVal s As Sounds, Optional ByVal waitForEnd As Boolean = False)
        Dim filename As String = ""
        Select Case s
            Case Sounds.CLICK
                filename = "click"
            ' Values with no file name return without playing anything.
            Case Else : filename = ""
        End Select
        If filename = "" Then
            Exit Sub
        End If
        ' For example, CLICK plays "<app folder>\sounds\click.wav".
        filename = GetAppPath() & "sounds\" & filename & ".wav"
        If filename <> "" Then
            PlaySoundFile(filename, waitForEnd)
        End If
    End Sub

    Private Declare Function WCE_PlaySound Lib "CoreDll.dll" Alias "PlaySound" (ByVal szSound As String, ByVal hMod As IntPtr, ByVal flags As Integer) As Integer
    Const SND_FILENAME = &H20000         '  name is a file name

    ' ******** REGISTRY CODE ********

    Function standardiseRegKey(ByVal txtInput) As String
        '       Purpose: to turn the form of registry key used in all Windows OS's to the HKLM form
        '           used by the older generation of PDAs
        standardiseRegKey = txtInput
    End Function

    Function localiseRegKey(ByVal txtInput) As String
        '       Purpose: to turn the form of registry key used in all Windows OS's to the form used in the current OS
        '           version.  e.g. HKEY_LOCAL_MACHINE instead of HKLM

        localiseRegKey = txtInput
    End Function

    Function createRegKeysFromFile(ByVal txtFN As String) As Boolean
        'new version of the createregKeys function.  No longer contains an embedded set of reg keys to create.
        '    input is a path to an XML file containing all reg key values to be loaded
        txtFN = GetAppPath() & txtFN
        If Not fileExists(txtFN) Then
            Return False
        End If

        Dim r As New Xml.XmlTextReader(txtFN)
        ' Without a resolver, no external resources are fetched while the file is read.
        r.XmlResolver = Nothing

        Dim lenDecoded As Integer
        Dim savedBinary() As Byte = Nothing
        Dim tmpString As String = ""
        ' Whitespace nodes are skipped, so the loop sees only elements and their content.
        r.WhitespaceHandling = Xml.WhitespaceHandling.None
        r.MoveToContent()


        'create the reg keys!
        Try
            While r.Read()
                r.MoveToElement()
                Select Case r.Name()
                    Case "characteristic"
                        ' Each "characteristic" element sets the key path used by the "parm" elements
                        ' that follow it.
                        tmpString = ""
                        tmpString = r.GetAttribute("type")
                    Case "parm"
                        Dim parm As String = ""
                        Dim value As String = ""
                        Dim datatype As String = ""
                        parm = r.GetAttribute("name")
                        datatype = r.GetAttribute("datatype")
                        If datatype <> "binary" Then
                            value = r.GetAttribute("value")
                        Else
                            r.MoveToAttribute("value")
                            savedBinary = New Byte(r.Value.Length) {}
                            ' The Base64 text of the value attribute is decoded into the buffer, which
                            ' is longer than the text and so holds the whole value.
                            lenDecoded = r.ReadContentAsBase64(savedBinary, 0, savedBinary.Length)
                            ' The array is trimmed to the decoded length, for example "AQID" decodes
                            ' to 3 bytes and leaves a 3-element array.
                            ReDim Preserve savedBinary(lenDecoded - 1)
                        End If
                        ' Only HKLM paths are written. The "HKLM\" prefix is removed because
                        ' createRegKey already starts at LocalMachine.
                        If tmpString.StartsWith("HKLM") Then
                            createRegKey(Replace(tmpString, "HKLM\", ""), parm, value, datatype, savedBinary)
                        End If
                End Select
            End While
        Finally
            ' The file is closed even when a malformed entry or a registry write throws.
            r.Close()
        End Try
        Return True
    End Function

    Private Function createRegKey(ByVal txtKeyPath As String, ByVal txtValueName As String, ByVal value As Object, ByVal txtDatatype As String, _
    ByVal theBinary() As Byte) As Boolean

        ' CreateSubKey opens the key if it exists and creates it otherwise.
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(txtKeyPath)

        Dim RegType As Microsoft.Win32.RegistryValueKind = datatypeToRegVal(txtDatatype)
        Select Case RegType

            Case Microsoft.Win32.RegistryValueKind.Binary
                key.SetValue(txtValueName, theBinary, RegType)
            Case Microsoft.Win32.RegistryValueKind.DWord
                key.SetValue(txtValueName, CInt(value), RegType)
            Case Microsoft.Win32.RegistryValueKind.QWord
                key.SetValue(txtValueName, CLng(value), RegType)
            Case Microsoft.Win32.RegistryValueKind.MultiString
                key.SetValue(txtValueName, New String() {value.ToString}, RegType)
            Case Microsoft.Win32.RegistryValueKind.String
                key.SetValue(txtValueName, value.ToString, RegType)
            Case Else
                key.SetValue(txtValueName, value.ToString, RegType)
        End Select
        key.Close()
        Return True
    End Function

    Private Function StringToBytes(ByVal inString As String) As Byte()
        Dim i As Integer
        Dim theBytes() As Byte = Nothing
        ReDim theBytes(0 To inString.Length - 1)
        For i = 0 To inString.Length - 1
            theBytes(i) = Asc(inString.Substring(i, 1))
        Next
        StringToBytes = theBytes
    End Function

    Private Function datatypeToRegVal(ByVal txtDatatype As String) As Microsoft.Win32.RegistryValueKind
        '   Purpose:  to turn the written form of a registry key's datatype into
        '       the datatype used by the Registry Classes.
        Select Case txtDatatype
            Case "integer" : datatypeToRegVal = Microsoft.Win32.RegistryValueKind.DWord
            Case "string" : datatypeToRegVal = Microsoft.Win32.RegistryValueKind.String
            Case "binary" : datatypeToRegVal = Microsoft.Win32.RegistryValueKind.Binary
            Case "dword" : datatypeToRegVal = Microsoft.Win32.RegistryValueKind.DWord
            Case "multistring" : datatypeToRegVal = Microsoft.Win32.RegistryValueKind.MultiString
            Case "expandstring" : datatypeToRegVal = Microsoft.Win32.RegistryValueKind.ExpandString
            Case "qword" : datatypeToRegVal = Microsoft.Win32.RegistryValueKind.QWord
            Case Else : datatypeToRegVal = Microsoft.Win32.RegistryValueKind.String
        End Select
    End Function

    Function verifyRegKey(ByVal subkey) As Boolean
        Dim thekey As Microsoft.Win32.RegistryKey
        thekey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(subkey, False)
        If thekey Is Nothing Then
            Try
                Microsoft.Win32.Registry.LocalMachine.CreateSubKey(subkey).Close()
                Return True
            Catch ex As Exception
                errorHandler(True, "Could not create registry key " & subkey & "!")
                Return False
            End Try
        Else
            thekey.Close()
            Return True
        End If
    End Function

    Function RegKeyValueExists(ByVal subkey As String, ByVal Name As String) As Boolean
        '   first check for the registry key:
        Dim theKey As Microsoft.Win32.RegistryKey
        ' A missing key counts as the value not existing.
        theKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(subkey, False)
        If theKey Is Nothing Then
            Return False
        End If
        Dim values() As String
        Dim value As String
        Try
            values = theKey.GetValueNames
            For Each value In values
                ' Value names are compared case-insensitively.
                If value.ToUpper = Name.ToUpper Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            errorHandler(True, "Exception finding reg key value: " & subkey & "\" & Name & " : " & vbCrLf & vbCrLf & ex.Message)
            Return False
        Finally
            theKey.Close()
        End Try
    End Function

End Module
