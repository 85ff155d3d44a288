Imports System.Drawing.Imaging
Imports System.IO
Imports Microsoft.WindowsCE.Forms
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports Microsoft.WindowsMobile.PocketOutlook

''' <summary>
''' Converts between image files and the headered raw RGB565 BRN format, and builds the cube and
''' slide frames and face bitmaps. Faces and frames are held as Format32bppRgb; RGB565 is only
''' the file's format.
''' </summary>
Public Class BrnReader
    Enum animationTypes
        Cube
        Slide
    End Enum

    ''' <summary>
    ''' These are the size of every assembled face: 240 wide and 320 high.
    ''' </summary>
    Private screenWidth As Integer = 240
    Private screenHeight As Integer = 320

    Public Function FileAsBitmap(ByVal fileName As String, ByRef errorInfo As String, ByRef m_bitmap As Bitmap) As Boolean

        writeToLog("FILE_AS_BITMAP: Filename=" & fileName & "...")
        If fileName = "" Then
            errorInfo = "Filename is empty"
            Return False
        End If
        If Not File.Exists(fileName) Then
            errorInfo = "File not found: " & fileName
            Return False
        End If
        ' A bitmap left from an earlier call must not pass for this file when it fails to load.
        m_bitmap = Nothing

        ' The format is chosen by how the name ends, ignoring case; the dot is not checked.
        If fileName.ToUpper.EndsWith("BRN") Then
            Return BRNtoBitmap(fileName, errorInfo, m_bitmap)
        End If

        If fileName.ToUpper.EndsWith("PNG") Then
            Try
                ' Load errors are swallowed. Success is judged only by whether m_bitmap ends up
                ' set, and errorInfo is left unchanged.
                m_bitmap = New Bitmap(New MemoryStream(File.ReadAllBytes(fileName)))
            Catch ex As InvalidCastException
            Catch ex As Exception
            End Try
            Return (Not m_bitmap Is Nothing)
        End If

        If fileName.ToUpper.EndsWith("BMP") Then
            Try
                m_bitmap = New Bitmap(New MemoryStream(File.ReadAllBytes(fileName)))
            Catch ex As InvalidCastException
            Catch ex As Exception
            End Try
            Return (Not m_bitmap Is Nothing)
        End If

        ' No recognized format
        errorInfo = "Format not supported: " & fileName
        Return False
    End Function

    Public Function BitmapToBRN(ByVal fileName As String, ByRef bmpInput As Bitmap, ByRef errorInfo As String) As Boolean
        ' Create a data file storing the bitmap input in our favourite BRN format.

        ' At this time, this function will only work for standard 320x240 pixel BRN files.
        ' Anytime a process instance is instructed to create a BRN, the resultant file is 
        ' the same resolution - whether it's a single BRN text control, a QuickDial face,
        ' a MediaHub face or an APLauncher image.

        Dim bmpConvertedBitmap As Bitmap = Nothing
        Dim fStream As FileStream = Nothing
        Dim bWriter As System.IO.BinaryWriter = Nothing

        Try
            ' Before processing, draw the input bitmap onto a 32-bit RGB bitmap, whatever format
            ' it was extracted in; its pixels are turned into RGB565 as they are written.

            ' BmpToBrn input param always has process H and W set via the app settings 120x60 and 240x320 respectively
            ' Converting from GDIPlus bitmap to bitmap previously extracted from a GDI Wrapper
            ' E.G. From DIBSection - which then promotes the colour depth.
            ' This causes the incorrect bitmap stride and so the image shows as semi-garbled.

            bmpConvertedBitmap = New Drawing.Bitmap(bmpInput.Size.Width, bmpInput.Size.Height, _
             Imaging.PixelFormat.Format32bppRgb)
            Dim graphic As Graphics = Graphics.FromImage(bmpConvertedBitmap)
            graphic.DrawImage(bmpInput, 0, 0)
            graphic.Dispose()

        Catch ex As Exception
            errorInfo = "BRN conversion exception - " & ex.Message
            Return False
        End Try

        ' Delete existing file if it exists     
        Dim fileInf As New IO.FileInfo(fileName)
        Try
            ' Attributes are reset to Normal so a read-only file can be deleted.
            ' FileMode.CreateNew below fails if the name still exists.
            If fileInf.Exists Then
                fileInf.Attributes = FileAttributes.Normal
                fileInf.Refresh()
                fileInf.Delete()
            End If
        Catch ex As Exception
            errorInfo = "File Access Exception - " & ex.Message
            Return False
        End Try

        ' Open a new stream    
        Try
            fStream = New FileStream(fileName, FileMode.CreateNew, FileAccess.Write)
            bWriter = New BinaryWriter(fStream)
        Catch ex As Exception
            errorInfo = "Error opening output stream - " & ex.Message
            Return False
        End Try

        ' Write BRN header
        bWriter.Write(Convert.ToInt32(bmpConvertedBitmap.Width))       ' Width
        bWriter.Write(Convert.ToInt32(bmpConvertedBitmap.Height))      ' Height
        bWriter.Write(Convert.ToInt16(1))                              ' Planes (always 1)
        bWriter.Write(Convert.ToInt16(16))                             ' Depth (always 16)

        ' Get pixel data
        Dim bmpWidth As Integer = bmpConvertedBitmap.Width
        Dim bmpHeight As Integer = bmpConvertedBitmap.Height
        Dim bmpImageData As System.Drawing.Imaging.BitmapData = _
        bmpConvertedBitmap.LockBits(New Rectangle(0, 0, bmpWidth, bmpHeight), _
        ImageLockMode.ReadOnly, PixelFormat.Format32bppRgb)
        Dim aRGB() As Integer = New Integer(bmpWidth * bmpHeight - 1) {}
        For row As Integer = 0 To bmpHeight - 1
            System.Runtime.InteropServices.Marshal.Copy(IntPtr.Add(bmpImageData.Scan0, row * bmpImageData.Stride), aRGB, row * bmpWidth, bmpWidth)
        Next

        ' Close off GDIPlus data - no longer needed
        bmpConvertedBitmap.UnlockBits(bmpImageData)
        bmpConvertedBitmap.Dispose()

        ' Each row holds little-endian RGB565 pixels, padded to a multiple of 4 bytes.
        Dim rowBytes As Integer = ((bmpWidth * 2 + 3) \ 4) * 4
        Dim aPixels() As Byte = New Byte(rowBytes * bmpHeight - 1) {}
        For row As Integer = 0 To bmpHeight - 1
            For col As Integer = 0 To bmpWidth - 1
                Dim rgb As Integer = aRGB(row * bmpWidth + col)
                Dim rgb565 As Integer = ((rgb >> 8) And &HF800) Or ((rgb >> 5) And &H7E0) Or ((rgb >> 3) And &H1F)
                aPixels(row * rowBytes + col * 2) = CByte(rgb565 And &HFF)
                aPixels(row * rowBytes + col * 2 + 1) = CByte(rgb565 >> 8)
            Next
        Next

        ' Write BRN bitmap image data
        bWriter.Write(aPixels, 0, aPixels.Length)

        ' Close final file and exit
        bWriter.Close()
        Return True
    End Function

    ''' <summary>
    ''' The file must be a 12-byte header followed by padded rows of RGB565 pixels; only depth 16 is
    ''' accepted.
    ''' </summary>
    Public Function BRNtoBitmap(ByVal fileName As String, ByRef errorInfo As String, ByRef m_bitmap As Bitmap) As Boolean
        'http://msdn.microsoft.com/library/default.asp?url=/library/en-us/cpref/html/frlrfSystemRuntimeInteropServicesMarshalClassCopyTopic13.asp

        Dim width As Integer, height As Integer
        Dim depth As Integer

        Dim data() As Byte
        Dim datalen As Integer
        Dim paddedWidth As Integer
        Dim pwidth As Double, ipwidth As Double


        ' Open and slurp the data
        Dim stmReader As FileStream = Nothing
        Dim rdr As BinaryReader = Nothing
        Try
            stmReader = New FileStream(fileName, FileMode.Open, FileAccess.Read)
            rdr = New BinaryReader(stmReader)

            ' Get header accepted values
            width = rdr.ReadInt32()
            height = rdr.ReadInt32()
            ' The planes field is read only to step past it; its value is not checked.
            rdr.ReadInt16()
            depth = rdr.ReadInt16()
        Catch ex As Exception
            ' A missing file or one shorter than its header is reported, and the file closed.
            If stmReader IsNot Nothing Then stmReader.Close()
            errorInfo = "BRN file read exception - " & ex.Message
            Return False
        End Try

        If depth <> 16 Then
            errorInfo = "Bad depth: " & depth
            rdr.Close()
            stmReader.Close()
            Return False
        End If

        ' Work out padded length and read bytes
        paddedWidth = width * 2
        ' BRN rows are padded to a 4-byte boundary. Each pixel takes 2 bytes, so the test below
        ' fails only for an odd width, and that width gains one padding pixel. Width 241 gives 482 bytes (120.5 words), so each row
        ' becomes 484 bytes; width 240 keeps 480.
        pwidth = paddedWidth / 4
        ipwidth = System.Math.Ceiling(pwidth)
        If pwidth < ipwidth Then
            paddedWidth = (width + 1) * 2
        End If

        datalen = paddedWidth * height
        data = rdr.ReadBytes(datalen)
        rdr.Close()
        stmReader.Close()

        ' If data is low by a single byte due to padding or whatever, extend it
        If data.Length < datalen Then
            ' VB array bounds are upper indices, so this holds datalen + 1 bytes. Bytes the file
            ' lacked stay zero and decode as black RGB565 pixels at the bottom of the image.
            Dim dt As Byte() = New Byte(datalen) {}
            data.CopyTo(dt, 0)
            data = dt
        End If

        ' Pin up array
        Dim handle As GCHandle = GCHandle.Alloc(data, GCHandleType.Pinned)
        ' Get pinned pointer
        Dim nativeArray As IntPtr = handle.AddrOfPinnedObject()

        Try
            ' Allocate a new 32-bit bitmap and widen each RGB565 pixel into it
            m_bitmap = New Bitmap(width, height, Imaging.PixelFormat.Format32bppRgb)
            Dim bfUnlocked As Imaging.BitmapData
            bfUnlocked = m_bitmap.LockBits(New Rectangle(0, 0, width, height), ImageLockMode.WriteOnly, Imaging.PixelFormat.Format32bppRgb)
            Dim rowRGB() As Integer = New Integer(width - 1) {}
            For row As Integer = 0 To height - 1
                For col As Integer = 0 To width - 1
                    Dim rgb565 As Integer = data(row * paddedWidth + col * 2) Or (CInt(data(row * paddedWidth + col * 2 + 1)) << 8)
                    Dim r As Integer = (rgb565 >> 11) And &H1F
                    Dim g As Integer = (rgb565 >> 5) And &H3F
                    Dim b As Integer = rgb565 And &H1F
                    rowRGB(col) = &HFF000000 Or (((r << 3) Or (r >> 2)) << 16) Or (((g << 2) Or (g >> 4)) << 8) Or ((b << 3) Or (b >> 2))
                Next
                'Copy the row to the BitmapData array
                System.Runtime.InteropServices.Marshal.Copy(rowRGB, 0, IntPtr.Add(bfUnlocked.Scan0, row * bfUnlocked.Stride), width)
            Next
            m_bitmap.UnlockBits(bfUnlocked)
            ' When done, free pointer
            handle.Free()

        Catch ex As BadImageFormatException
            handle.Free()
            errorInfo = "Bad data format exception."
            Return False

        Catch ex As Exception
            handle.Free()
            errorInfo = "Bitmap creation exception - '" & ex.Message & "'"
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' The output width comes from bitmapL and the height from bitmapR. Both inputs are drawn one
    ''' column at a time into that single bitmap.
    ''' </summary>
    Public Function rotatedCubeFaceOn(ByVal bitmapL As Bitmap, ByVal bitmapR As Bitmap, _
                                      ByRef bitmapOutput As Bitmap, ByVal percentageRotated As Integer, _
                                      ByRef errInfo As String) As Boolean

        ' Creates an update to the given bitmap objects, rotating the two bitmaps
        ' based on the % the cube is rotated. Note - the input bitmaps are not 
        ' changed in any way. Only the percentageRotated change for each call.

        ' Rotation assumes that bitmapL is the left-hand portion of the rotating cube face.
        ' bitmapR is the right-hand portion
        ' Must be called with bitmapL & right as the given "current" cube face. Then call 
        ' for each incremental face angle, with an incremental percentageRotated

        ' Bitmaps MUST be the same dimensions.

        ' This function does the actual work of rotating the bitmaps. 
        ' *** This function always assume that the cube rotates 90-degrees. ***
        ' *** The bitmaps must be 1/2 the cube face width each ***
        ' *** Cube height does not change ***    

        Dim degrees As Integer
        Dim degreesSide2 As Integer


        bitmapOutput = New Bitmap(bitmapL.Size.Width, bitmapR.Size.Height, Imaging.PixelFormat.Format32bppRgb)


        Dim graph As Graphics = Graphics.FromImage(bitmapOutput)

        ' VB "/" divides as floating point and the Integer assignment rounds. So 17% gives 15.3 ->
        ' 15 degrees, and 15% gives 13.5 -> 14. Only 1 to 89 degrees pass the check below, so 0%
        ' and 100% are rejected.
        degrees = 90 * (percentageRotated / 100)
        degreesSide2 = 90 - (degrees)

        ' By this point bitmapOutput has already been replaced by a blank bitmap, so callers must
        ' check the return value before using it.
        If (degrees <= 0) Or (degrees >= 90) Then
            errInfo = "Invalid rotation angle: " & degrees.ToString
            Return False
        End If

        ' THIS BIT DOES THE LEFT-HAND IMAGE ROTATION ...

        Dim x As Integer = bitmapL.Size.Width
        Dim y As Integer = bitmapL.Size.Height
        Dim xOffset As Integer
        Dim xOffsetSide2 As Integer

        ' xOffset is the seam column between the two faces: bitmapL fills the columns up to it and
        ' bitmapR the rest. With x = 240 at 15 degrees, xOffset = 200 and bitmapR gets 40 columns;
        ' at 45 degrees each gets 120.
        xOffset = (1 - (degrees / 90)) * x
        xOffsetSide2 = x - xOffset

        Dim xDistFromCntr As Integer
        Dim xDistFromCntrSide2 As Integer

        Dim zoomFactor As Single
        Dim sinThetaFactorA As Single

        Dim theta As Double
        Dim r2 As Integer
        Dim wValue As Integer
        Dim sourceRect As Rectangle

        Dim pixelStrip As Rectangle
        Dim wValueSource As Integer
        Dim s As Integer

        wValue = 1
        degrees = 90 * (percentageRotated / 100)

        theta = (degrees / 180) * Math.PI
        sinThetaFactorA = CType(Math.Sin(theta), Single)
        zoomFactor = CType(1 / Math.Cos(theta), Single)

        For xDistFromCntr = 1 To xOffset
            xDistFromCntrSide2 = xOffset - xDistFromCntr

            ' r2 is the column's distance from the seam, stretched by 1/cos(theta). At the seam r2
            ' is 0, so the strip is full height. Farther columns are inset by s at top and bottom,
            ' which gives the perspective taper.
            r2 = xDistFromCntrSide2 * zoomFactor

            ' Column 1 is the farthest from the seam, so its r2 is the largest. It becomes the
            ' divisor that maps output columns onto source columns 0 to x.
            If xDistFromCntr = 1 Then
                wValue = r2
            End If

            s = r2 * sinThetaFactorA

            pixelStrip = New Rectangle(xDistFromCntr, s, 1, y - (s * 2))

            If wValue > 0 Then
                ' Column 1 maps to source column 0, and columns nearer the seam map towards column
                ' x, so all of bitmapL is squeezed into xOffset columns.
                wValueSource = x * (1 - (r2 / wValue))
            Else
                wValueSource = 0
            End If

            sourceRect = New Rectangle(wValueSource, 0, 1, y)

            graph.DrawImage(bitmapL, pixelStrip, sourceRect, GraphicsUnit.Pixel)

        Next

        ' THIS BIT DOES THE RIGHT-HAND IMAGE ROTATION
        degreesSide2 = 90 - (degrees)
        ' The right face uses the complementary angle, so as one face flattens the other tilts.
        theta = (degreesSide2 / 180) * Math.PI

        sinThetaFactorA = CType(Math.Sin(theta), Single)
        zoomFactor = CType(1 / Math.Cos(theta), Single)

        ' This is the largest r2 on this side, reached at the outer edge. The mapping below sends
        ' the seam to source column 0 of bitmapR and the outer edge to column x.
        wValue = xOffsetSide2 * zoomFactor


        For xDistFromCntr = 1 To xOffsetSide2
            r2 = xDistFromCntr * zoomFactor

            s = r2 * sinThetaFactorA
            pixelStrip = New Rectangle(xOffset + xDistFromCntr, s, 1, y - (s * 2))

            If wValue > 0 Then
                wValueSource = x * (r2 / wValue)
            Else
                wValueSource = 0
            End If

            sourceRect = New Rectangle(wValueSource, 0, 1, y)

            graph.DrawImage(bitmapR, pixelStrip, sourceRect, GraphicsUnit.Pixel)
            sourceRect = Nothing
            pixelStrip = Nothing
        Next

        graph.Dispose()

        Return True

    End Function

    Public Function CreateAnimation(ByVal animType As animationTypes, _
                                    ByVal writeToDisk As Boolean, _
                                    ByRef errInfo As String) As Boolean

        ' Creates all the images required for slide/cube animation. There are 48
        ' images required for each animation type (16 per cube face). These can either 
        ' be written to to disk (if writeToDisk = True) or simply displayed on the 
        ' screen. In both cases, each image will be displayed on screen.
        ' Each and every frame of animation will be a BRN file

        ' Can only write to disk if explicitly allowed using the writeToDisk flag. This should
        ' always be set to false for normal operation - although may be set to true for debugging.
        ' When written to disk, each BRN should be named as follows:
        ' animation frame number + sequence (01, 02, 03 .. 15, 16) + '.brn'
        ' i.e. f0101.brn, f0102.brn, f0103.brn .. f0116.brn

        ' This function expects the first QuickDial, MediaHub and APLauncher face (images) to
        ' have already been set in the UI frmMain form via pbCubeA0; pbCubeB0; pbCubeC0

        ' errInfo will contain error message if we fail.
        ' Return False if we fail, True if not.

        ' Get the initial face for each cube

        If frmMain.pbCubeA0.Image Is Nothing Then
            errInfo = "No stored image for QuickDial cube face."
            Return False
        End If

        If frmMain.pbCubeB0.Image Is Nothing Then
            errInfo = "No stored image for MediaHub cube face."
            Return False
        End If

        If frmMain.pbCubeC0.Image Is Nothing Then
            errInfo = "No stored image for APLauncher cube face."
            Return False
        End If

        ' Faces are checked first, so no processes are killed when the animation cannot be built.
        If writeToDisk Then
            ' Must write to disk, therefore we have to kill of all bto_* processes to
            ' release our temp BRN files. If we don't do this, the first EXE process
            ' always hangs on to the bto_initialnn.brn file that we want to overwrite/
            ' delete.
            killGarnoliaProcesses()
        End If


        If Not (doAnimation(writeToDisk, animType, errInfo)) Then
            Debug.WriteLine("Animation not created")
            Return False
        End If

        Return True
    End Function

    Private Function animationOutputFilename(ByVal animStage, ByVal animFrame) As String
        Dim EXTENDED_ANIMS As Boolean = True
        ' Returns the filename of each animation frame for the given stage and frame into
        ' that stage. That is ...
        ' animStage ranges from 0 - 2 - for animation for QuickDial, MediaHub & APLauncher
        ' respectively.
        ' animFrame ranges from 0 - 10 - corresponding to each frame that makes up the
        ' animation. 

        Dim extended As Boolean = MySettings.BTextendedAnims


        If Not (extended) Then
            ' Only the first and last frame only (the ones used)
            If (animFrame = 2) Or (animFrame = 4) Then  ' Quick n dirty improvement. No 2 & 4
                Return ""
            Else
                ' animFrame is ByVal, so remapping it here leaves the caller's loop counter
                ' unchanged.
                If animFrame = 3 Then ' bug fix no 3. only 2
                    animFrame = 2
                End If
                If animFrame = 5 Then ' bug fix no 3. only 2
                    animFrame = 3
                End If

                If animFrame < 6 Then
                    ' Non-extended mode uses six names per stage. Frames 0, 1, 3 and 5 take slots
                    ' stage*4+1 to stage*4+4 (1-4, 5-8, 9-12). Frames 7 and 9 take stage*2+13 and
                    ' stage*2+14 (13-18). Each slot from 1 to 18 is used once.
                    Return MySettings.BTAnimPath(((animStage * 4) + 1) + animFrame).currentValue
                Else
                    If (animFrame = 6) Or (animFrame = 8) Or (animFrame = 10) Then ' quick n dirty improvement. No 6, 8, 10
                        Return ""
                    Else
                        If animFrame = 7 Then ' bug fix no 7. only 6
                            animFrame = 6
                        End If
                        If animFrame = 9 Then ' bug fix no 9. only 7
                            animFrame = 7
                        End If
                        Return MySettings.BTAnimPath(((animStage * 2) + 7) + animFrame).currentValue
                    End If
                End If


            End If
        Else
            ' The full 16 frames
            If extended = EXTENDED_ANIMS Then
                If animFrame < 6 Then
                    ' Extended mode uses all eleven frames. Frames 0-5 take slots from stage*6+1
                    ' (1-6, 7-12, 13-18), and frames 6-10 take stage*5+13+frame (19-23, 24-28,
                    ' 29-33): 33 slots in all.
                    Return MySettings.BTAnimPath(((animStage * 6) + 1) + animFrame).currentValue
                Else
                    Return MySettings.BTAnimPath(((animStage * 5) + 13) + animFrame).currentValue
                End If
            Else
                ' No animation - nothing to display
                Return ""
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the form's own image object for the face; an index outside 0-2 gives Nothing without
    ''' setting errInfo.
    ''' </summary>
    Private Function animationFaceBitmap(ByVal face As Integer, ByRef errInfo As String) As Bitmap
        ' Helper function. Only for use by the doAnimation() function below.
        ' Thus, don't check the validity of animBrn before calling it - the
        ' doAnimation() function has already done this for us.
        ' Simply returns a bitmap that corresponds to the given face.
        ' Face has the following bindings:
        ' 0 - QuickDial (use pbCubeA0 on frmMain)
        ' 1 - MediaHub (use pbCubeB0 on frmMain)
        ' 2 = APLauncher (use pbCubeC0 on frmMain)

        Select Case face
            Case 0
                If Not (frmMain.pbCubeA0.Image Is Nothing) Then
                    Return frmMain.pbCubeA0.Image
                Else
                    errInfo = "No stored image for QuickDial cube face."
                    Return Nothing
                End If

            Case 1
                If Not (frmMain.pbCubeB0.Image Is Nothing) Then
                    Return frmMain.pbCubeB0.Image
                Else
                    errInfo = "No stored image for MediaHub cube face."
                    Return Nothing
                End If

            Case 2
                If Not (frmMain.pbCubeC0.Image Is Nothing) Then
                    Return frmMain.pbCubeC0.Image
                Else
                    errInfo = "No stored image for APLauncher cube face."
                    Return Nothing
                End If

            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' For each of three stages, this animates from face "stage" to the next one (stage 2 wraps to
    ''' 0) through frames 0 to 10. Any failure stops the run at once with errInfo set.
    ''' </summary>
    Public Function doAnimation(ByVal writeToDisk As Boolean, _
                                ByVal animType As animationTypes, _
                                ByRef errInfo As String)

        Dim fileName As String = ""
        Dim bmpFrom As System.Drawing.Bitmap = Nothing
        Dim bmpTo As System.Drawing.Bitmap = Nothing
        Dim bmpOutputFrame As System.Drawing.Bitmap = Nothing

        Dim animStage As Integer
        Dim animFrame As Integer

        For animStage = 0 To 2
            bmpFrom = animationFaceBitmap(animStage, errInfo)
            If bmpFrom Is Nothing Then
                Return (False)
            End If

            If animStage < 2 Then
                bmpTo = animationFaceBitmap(animStage + 1, errInfo)
            Else
                ' Last stage - make the next bitmap the first!
                bmpTo = animationFaceBitmap(0, errInfo)
            End If
            If bmpTo Is Nothing Then
                Return (False)
            End If

            ' Create the 1st image (Base face - frame 1) - always the same
            ' Only if we are creating stuff on disk
            For animFrame = 0 To 10
                ' From 1st frame of new face -> from its real face                
                fileName = animationOutputFilename(animStage, animFrame)
                ' An empty name means the frame is unused in the current mode. Such a frame is
                ' neither built, written nor previewed.
                If fileName <> "" Then

                    If animFrame = 0 Then
                        ' The original bitmap never changes
                        ' Doesn't touch the true image as the image gets mangled
                        'by the animation process

                        If Not outputFrame(writeToDisk, True, fileName, bmpFrom, _
                        False, errInfo) Then
                            Return False
                        End If
                    End If

                    ' Create the 2nd image (since we can't easily do a shallow copy of
                    ' a bitmap and bitmap functions modify the results, we create the 
                    ' 2nd frame from scratch. The only part that needs to be modified
                    ' each time is the % offset - 17%, 34%, 51%, 68%, 100%

                    If (animFrame > 0) And (animFrame <= 5) Then
                        Select Case animType
                            Case animationTypes.Cube
                                If Not rotatedCubeFaceOn(bmpTo, bmpFrom, bmpOutputFrame, _
                                100 - (animFrame * 17), errInfo) Then
                                    Return False
                                End If

                            Case animationTypes.Slide
                                If Not HorizontalSlideWindow(bmpTo, bmpFrom, _
                                100 - (animFrame * 17), _
                                bmpOutputFrame, errInfo) Then

                                    Return False
                                End If

                        End Select

                        If Not outputFrame(writeToDisk, True, fileName, bmpOutputFrame, _
                        True, errInfo) Then
                            Return False
                        End If

                    ElseIf (animFrame >= 6) And (animFrame <= 10) Then
                        Select Case animType
                            Case animationTypes.Cube
                                If Not rotatedCubeFaceOn(bmpTo, bmpFrom, bmpOutputFrame, _
                                    (animFrame - 5) * 17, errInfo) Then
                                    Return False
                                End If

                                Dim rotatedFrame As Bitmap = bmpOutputFrame
                                bmpOutputFrame = cropBottomOffBitmap(rotatedFrame, _
                                100 - ((animFrame - 5) * 17), errInfo)
                                rotatedFrame.Dispose()
                                If bmpOutputFrame Is Nothing Then
                                    Return False
                                End If

                            Case animationTypes.Slide
                                bmpOutputFrame = cropBottomOffBitmap(bmpFrom, _
                                100 - ((animFrame - 5) * 17), errInfo)
                                If bmpOutputFrame Is Nothing Then
                                    Return False
                                End If

                        End Select

                        ' These cropped frames are written but not previewed.
                        If Not outputFrame(writeToDisk, False, fileName, _
                        bmpOutputFrame, True, errInfo) Then
                            Return False
                        End If

                    End If
                End If
            Next animFrame

        Next animStage

        Return True

    End Function

    Private Function outputFrame(ByVal writeTodisk As Boolean, ByVal previewOnScreen As Boolean, ByVal FN As String, ByRef bmpOutputFrame As Bitmap, ByRef killObject As Boolean, ByRef errInfo As String) As Boolean

        If writeTodisk = True Then
            If Not BitmapToBRN(FN, bmpOutputFrame, errInfo) Then
                Return False
            End If
        End If

        If previewOnScreen = True Then
            bitmapToPictureBox(frmMain.pbLargeCubeAnimPreview, bmpOutputFrame)

            ' Refresh repaints now. Otherwise the preview would not update while the frame loop
            ' keeps the UI thread busy.
            frmMain.Refresh()

        End If

        ' bmpOutputFrame is ByRef, so this clears the caller's variable, not a local copy.
        If killObject = True Then
            bmpOutputFrame = Nothing
        End If

        Return True
    End Function

    Private Function cropBottomOffBitmap(ByVal inputBitmap As Bitmap, ByVal percentageCrop As Integer, ByRef errorInfo As String) As Bitmap
        ' Returns a cropped portion of the input bitmap, always starting from the top-left
        ' corner of the input bitmap. Only the Width stays the same as the input bitmap.
        ' The Height depends on the crop percentage.
        ' E.g. if percentageCrop = 40%, then the output bitmap will be = 0.4 * height of input
        ' bitmap.
        ' The percentageCrop will always be between 1% and 100%! The result to return 
        ' is always the exact cropped image. If something fails, raise errorInfo to 
        ' the caller.

        Try
            ' Determine the height of the returned bitmap - as a % value of the original
            Dim croppedBMPHeight As Double = inputBitmap.Size.Height * (percentageCrop / 100)
            ' The output height is the input height minus this value, so the percentage is what
            ' gets cut away. 40% of 320 rows is 128, which leaves 192. Any exception returns
            ' Nothing with the message in errorInfo.
            Dim iHeight As Integer = Convert.ToInt32(croppedBMPHeight)

            ' Set up the output bitmap which has no lower portion 
            Dim outputBitmap As Bitmap = New Drawing.Bitmap(inputBitmap.Size.Width, (inputBitmap.Size.Height - iHeight), Imaging.PixelFormat.Format32bppRgb)

            Dim graphic As Graphics = Graphics.FromImage(outputBitmap)
            graphic.DrawImage(inputBitmap, 0, 0, _
                              New Rectangle(0, 0, inputBitmap.Size.Width, outputBitmap.Size.Height), _
                              GraphicsUnit.Pixel)
            graphic.Dispose()

            Return outputBitmap

        Catch ex As Exception
            errorInfo = ex.Message
            Return Nothing
        End Try
    End Function

    Public Function HorizontalSlideWindow(ByVal bitmap1 As Bitmap, ByVal bitmap2 As Bitmap, ByVal slidePercentage As Integer, ByRef slideWindow As Bitmap, ByRef errorInfo As String) As Boolean
        ' Slides horizontally to the left by a specified percentage and displays only the window to the left
        ' If slidePercentage is 0, window displays bitmap1
        ' If slidePercentage is 100, window displays bitmap2

        Dim fullSlideImage As Bitmap
        Dim slideWindowPortion As Double
        Dim iSlideWindowPortion As Integer
        Dim graphic As Graphics
        Dim graphic2 As Graphics
        Dim width As Integer
        Dim height As Integer

        width = bitmap1.Size.Width
        height = bitmap1.Size.Height

        'Determine the portion of the larger bitmap which is the window 
        slideWindowPortion = (width * (slidePercentage / 100))
        ' This is where the window starts in the combined image. Width 240 at 83% gives 199.2 ->
        ' 199, so the window shows the last 41 columns of bitmap1 and then bitmap2.
        iSlideWindowPortion = Convert.ToInt32(slideWindowPortion)

        ' Create the larger slide capacity bitmap with the width of bitmap1 + bitmap2 and
        ' height of bitmap1 + bitmap2 - to be reduced to window
        fullSlideImage = New Bitmap((bitmap1.Size.Width + bitmap2.Size.Width), (bitmap1.Size.Height + bitmap2.Size.Height), Imaging.PixelFormat.Format32bppRgb)
        graphic = Graphics.FromImage(fullSlideImage)
        graphic.DrawImage(bitmap1, 0, 0)

        ' Draw bitmap2 to the right side of bitmap1 on fullSlideImage
        graphic.DrawImage(bitmap2, bitmap1.Width, 0)
        graphic.Dispose()

        ' Create window (the return bitmap)
        slideWindow = New Bitmap(width, height, Imaging.PixelFormat.Format32bppRgb)
        graphic2 = Graphics.FromImage(slideWindow)

        ' Draw the window from the large slide image onto the window      
        graphic2.DrawImage(fullSlideImage, 0, 0, New Rectangle(iSlideWindowPortion, 0, width, height), GraphicsUnit.Pixel)

        graphic2.Dispose()
        fullSlideImage.Dispose()

        Return (True)
    End Function

    Public Function AssembleAPLauncherBitmap(ByVal index As Integer, ByRef outputBitmap As Bitmap, ByRef errorInfo As String) As Boolean
        ' Generates the bitmap for the whole APLauncher face, based on the given index
        ' (as the CubeIndex) on the cube. 

        Dim iconPNG As Bitmap = Nothing
        Dim filename As String = ""

        Try
            outputBitmap = New Drawing.Bitmap(screenWidth, screenHeight, Imaging.PixelFormat.Format32bppRgb)

            Dim graphic As Graphics = Graphics.FromImage(outputBitmap)

            Dim myCube As Cube = MySettings.Cubes.Item(index)

            ' APLauncher icon(s)
            Dim icon As IconInfo

            For Each icon In myCube.AL.icons

                ' filename receives FileAsBitmap's error text here, not a path.
                If Not FileAsBitmap(icon.IconPath.currentValue, filename, iconPNG) Then
                    errorInfo = "Couldn't load bitmap for icon " & icon.IconPath.currentValue & " : Error=" & filename
                    graphic.Dispose()
                    Return False

                End If

                ' Only the top-left Width x Height pixels of the icon file are drawn, unscaled, at
                ' xPos, yPos.
                graphic.DrawImage(iconPNG, icon.xPos.currentValue, icon.yPos.currentValue, New Rectangle(0, 0, icon.Width.currentValue, icon.Height.currentValue), GraphicsUnit.Pixel)
                iconPNG.Dispose()
            Next

            graphic.Dispose()

            Return True

        Catch ex As Exception
            errorInfo = "Error creating APLauncher bitmap : " & ex.Message
            Return False

        End Try


    End Function

    Public Function AssembleMHMBitmap(ByRef outputBitmap As Bitmap, ByRef errorInfo As String) As Boolean
        ' Generates the bitmap for the whole MH Menu face. 
        ' Assumes globals settings are parsed.

        outputBitmap = New Drawing.Bitmap(screenWidth, screenHeight, Imaging.PixelFormat.Format32bppRgb)
        Dim bitmap As Bitmap = Nothing

        Dim graphic As Graphics = Graphics.FromImage(outputBitmap)
        Dim mhIcon As IconInfo = Nothing



        mhIcon = CType(MySettings.MHicons(0), IconInfo)
        ' On a load failure the reason from FileAsBitmap is left in errorInfo.
        If Not FileAsBitmap(mhIcon.IconPath.currentValue, errorInfo, bitmap) Then
            Return False
        End If

        ' Three menu icons are stacked in bands starting at rows 0, 105 and 210 of the 320-row
        ' face, each drawn at its own size.
        graphic.DrawImage(bitmap, 0, 0)
        bitmap.Dispose()

        mhIcon = CType(MySettings.MHicons(1), IconInfo)
        If Not FileAsBitmap(mhIcon.IconPath.currentValue, errorInfo, bitmap) Then
            Return False
        End If

        graphic.DrawImage(bitmap, 0, 105)
        bitmap.Dispose()

        mhIcon = CType(MySettings.MHicons(2), IconInfo)
        If Not FileAsBitmap(mhIcon.IconPath.currentValue, errorInfo, bitmap) Then

            Return False
        End If

        graphic.DrawImage(bitmap, 0, 210)
        bitmap.Dispose()

        graphic.Dispose()

        Return True

    End Function

    Public Function AssembleQDialBitmap(ByRef outputBitmap As Bitmap, ByRef errorInfo As String) As Boolean
        ' Generates the bitmap for the whole QDial face. 
        ' Assumes globals settings are parsed.

        'Initially load the QDial bkgd template.
        If Not BRNtoBitmap("\windows\qd_bkgd.brn", errorInfo, outputBitmap) Then
            'Second chance - use non-default skin.
            If Not BRNtoBitmap("\windows\" & MySettings.ColorSkinPrefix & "qd_bkgd.brn", errorInfo, outputBitmap) Then
                Return False
            End If
        End If

        ' Add the text to each QDial entry.
        Dim grph As Graphics = Graphics.FromImage(outputBitmap)

        ' Coordinates of the photo on QD face.
        Dim x0 = 73
        Dim y0 = 76
        Dim xstart = 0
        Dim ystart = 0
        Dim bmpPic As Bitmap = Nothing
        Dim i As Integer


        ' Contacts that fail lookup or have no picture are skipped, leaving the background in that
        ' cell. errorInfo may hold the last such error even though the function still returns
        ' True.
        For i = 0 To 8
            bmpPic = Nothing
            If getcontactPictureFromID(i, errorInfo, bmpPic) Then

                Dim xpos = 11
                Dim ypos = 88
                Dim ypos2 = 165

                Dim xpos0 = 10
                Dim xpos1 = 84
                Dim xpos2 = 158

                ' Cells form a 3x3 grid with left edges 10, 84, 158 and top edges 11, 88, 165;
                ' xpos serves as the first row's top. That is a 74 by 77 pixel pitch for 73x76
                ' photos.
                Select Case i
                    Case 0
                        xstart = xpos0
                        ystart = xpos
                    Case 1
                        xstart = xpos1
                        ystart = xpos
                    Case 2
                        xstart = xpos2
                        ystart = xpos
                    Case 3
                        xstart = xpos0
                        ystart = ypos
                    Case 4
                        xstart = xpos1
                        ystart = ypos
                    Case 5
                        xstart = xpos2
                        ystart = ypos
                    Case 6
                        xstart = xpos0
                        ystart = ypos2
                    Case 7
                        xstart = xpos1
                        ystart = ypos2
                    Case 8
                        xstart = xpos2
                        ystart = ypos2
                End Select

                ' The photo covers the 73x76 cell, so this centre-crops the overflow. A 101x76
                ' photo gives a source rectangle starting at column 14, row 0. Abs keeps the
                ' origin non-negative.
                Dim xc As Single = (bmpPic.Size.Width - x0) / 2
                Dim yc As Single = (bmpPic.Size.Height - y0) / 2

                Dim cx = Math.Abs(Convert.ToInt32(xc))
                Dim cy = Math.Abs(Convert.ToInt32(yc))

                grph.DrawImage(bmpPic, _
                 xstart, ystart, _
                 New Rectangle(cx, cy, x0, y0), _
                 GraphicsUnit.Pixel)
                bmpPic.Dispose()

            End If
        Next

        grph.Dispose()


        Return True
    End Function

    Public Function getcontactPictureFromID(ByVal id As Integer, ByRef errInfo As String, ByRef pic As Bitmap) As Boolean
        Const photoWidth = 73
        Const photoHeight = 76

        Dim newContact As Contact = Nothing

        ' Scale this bitmap by keeping it proportional but
        ' stretching or shrinking it depending on the image.
        Dim destHeight As Integer
        Dim destWidth As Integer
        Dim scaleFactor As Single

        If Not getQDContact(id, newContact, errInfo) Then
            Return (False)
        End If
        If newContact Is Nothing Then
            Return (False)
        End If

        If newContact.Picture Is Nothing Then
            Return (False)
        Else
            pic = newContact.Picture
            writeToLog("PIC RESIZE FOR " & newContact.LastName)


            newContact = Nothing

            Dim scaleFactorW = CType(photoWidth / pic.Size.Width, Single)
            writeToLog("SCALEFACTOR W : " & scaleFactorW.ToString)

            Dim scaleFactorH = CType(photoHeight / pic.Size.Height, Single)
            writeToLog("SCALEFACTOR H : " & scaleFactorH.ToString)

            ' Taking the larger factor makes the scaled photo at least 73x76 in both directions,
            ' so it covers the cell. A 200x150 photo gives factors 0.365 and 0.507, so it scales
            ' by height to 101x76.
            If scaleFactorW >= scaleFactorH Then

                writeToLog("CHOOSING W")
                scaleFactor = scaleFactorW
            Else
                scaleFactor = scaleFactorH
                writeToLog("CHOOSING H")
            End If

            destWidth = pic.Size.Width * scaleFactor
            destHeight = pic.Size.Height * scaleFactor
            writeToLog("DEST DIMENSIONS: " & destWidth & " x " & destHeight)

            ' resizeBitmap replaces pic, through its ByRef argument, with the resized copy, and
            ' the original photo is then released.
            Dim originalPic As Bitmap = pic
            If Not resizeBitmap(pic, destWidth, destHeight, errInfo) Then
                Return False
            End If
            originalPic.Dispose()

        End If
        Return True

    End Function


    Public Function getQDContact(ByVal id As Integer, ByRef c As Contact, ByRef errInfo As String) As Boolean
        ' Get the QuickDial contact image for the given index into the actual 9 contacts.
        ' Returns information in the c contact object

        Try
            ' The QD setting holds a numeric Pocket Outlook item id for speed-dial slot id (0 to
            ' 8). An ArgumentException is reported as a missing contact.
            Dim iID As Integer = Convert.ToInt32(MySettings.QD(id).currentValue)
            Dim PIMIDS As New Microsoft.WindowsMobile.PocketOutlook.ItemId(iID)

            c = New Contact(PIMIDS)

        Catch eargs As ArgumentException
            errInfo = "Contact Not Found"
            Return False

        Catch ex As Exception
            errInfo = "Error getting contact - " & ex.Message
            Return False

        End Try

        Return True
    End Function

    Public Function resizeBitmap(ByRef bm_source As Bitmap, ByVal destWidth As Integer, ByVal destHeight As Integer, ByVal errInfo As String) As Boolean
        Dim graph As Graphics

        Dim bm_dest As Bitmap = New Bitmap(destWidth, destHeight)
        graph = Graphics.FromImage(bm_dest)

        graph.DrawImage(bm_source, _
         New Rectangle(0, 0, bm_dest.Size.Width, bm_dest.Size.Height), _
         New Rectangle(0, 0, bm_source.Size.Width, bm_source.Size.Height), _
         GraphicsUnit.Pixel)
        graph.Dispose()
        ' Clone gives a bitmap independent of bm_dest, which is disposed next.
        bm_source = CType(bm_dest.Clone(), Bitmap)

        bm_dest.Dispose()

        Return True
    End Function

End Class
