''' <summary>
''' Dialog for editing the icon layout of the Cube passed in. Every change is written straight into
''' the icon objects reached through m_editingCube.AL: clicking the preview selects an icon, the
''' numeric boxes change its position and size, and a preset from the combo box replaces all icons
''' through createIconTemplate. After each change, baseBitmap is rebuilt by buildBaseBitmap.
''' refreshDisplayBitmap then copies it onto displayBitmap and outlines currentIcon in red. Three
''' Boolean flags stop the ValueChanged handlers from acting while the code sets control values
''' itself, so the handlers only react to user edits.
''' </summary>
Public Class frmLayout

    Private m_editingCube As Cube

    ''' <summary>
    ''' Bound as the combo box's DataSource, so the combo's SelectedIndex is also an index into this
    ''' list.
    ''' </summary>
    Public layouts As New ArrayList

    ''' <summary>
    ''' Both this flag and disableComboEvents only gate nudNumberOfIcons_ValueChanged; either one
    ''' being True makes that handler ignore the change.
    ''' </summary>
    Private disableGUIEvents As Boolean = False
    Private disableComboEvents As Boolean = False
    ''' <summary>
    ''' Tracks how many icons the list held after the last count change, so the count handler can
    ''' work out the difference from the counter's new value.
    ''' </summary>
    Private currentNumberOfIcons As Integer = 0
    ''' <summary>
    ''' Set only while displayCurrentIconValues fills the four position and size boxes, so their
    ''' handlers don't write the same values back and rebuild the bitmap four times.
    ''' </summary>
    Private updatingIconValues As Boolean = False

#Region "GraphicsStuff"

    ''' <summary>
    ''' baseBitmap holds the face without any selection outline; displayBitmap is the object shown
    ''' in pbLayout and is redrawn in place from it.
    ''' </summary>
    Private baseBitmap As Bitmap
    Private displayBitmap As Bitmap
    Private currentIcon As IconInfo

#End Region

    Public Sub New(ByRef editingCube As Cube)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set before the counter is filled and the combo is bound, so
        ' nudNumberOfIcons_ValueChanged does not add or remove icons for the initial value.
        disableComboEvents = True

        m_editingCube = editingCube

        currentNumberOfIcons = m_editingCube.AL.icons.Count
        nudNumberOfIcons.Value = currentNumberOfIcons

        ' Generate layout editor setup ....

        baseBitmap = frmMain.pbALicon.Image.Clone
        displayBitmap = baseBitmap.Clone

        pbLayout.Image = displayBitmap

        createDefaultLayouts()

        cmbSelectedLayout.DataSource = layouts

        If currentNumberOfIcons > 0 Then
            changeCurrentIcon(0)
        Else
            refreshDisplayBitmap()
        End If

        disableComboEvents = False

    End Sub

    Private Sub changeCurrentIcon(ByVal newIconIndex As Integer)

        ' The boxes still hold the old icon's values, so they must be stored before currentIcon is
        ' reassigned; otherwise they would be written into the newly chosen icon.
        If currentIcon IsNot Nothing Then
            storeCurrentIconValues()
        End If

        currentIcon = m_editingCube.AL.icons.Item(newIconIndex)
        displayCurrentIconValues()

        refreshDisplayBitmap()

        Me.Refresh()

    End Sub

    Private Sub displayCurrentIconValues()

        updatingIconValues = True

        nudXPos.Value = currentIcon.xPos.currentValue
        nudYPos.Value = currentIcon.yPos.currentValue
        nudHeight.Value = currentIcon.Height.currentValue
        nudWidth.Value = currentIcon.Width.currentValue

        updatingIconValues = False

    End Sub

    Private Sub storeCurrentIconValues()
        Try
            ' If any assignment throws, the message box is shown and the fields after the failing
            ' one keep their old values.
            currentIcon.xPos.currentValue = nudXPos.Value
            currentIcon.yPos.currentValue = nudYPos.Value
            currentIcon.Height.currentValue = nudHeight.Value
            currentIcon.Width.currentValue = nudWidth.Value
        Catch ex As Exception
            MessageBox.Show("You have entered an incorrect value in one of the height/width/X/Y boxes!")
        End Try
    End Sub

    Private Sub refreshDisplayBitmap()
        Dim DisplayBuffer As Graphics
        ' The base image is drawn over the whole display bitmap each time, which erases the
        ' previous outline before the new one is drawn.
        DisplayBuffer = Graphics.FromImage(displayBitmap)
        DisplayBuffer.DrawImage(baseBitmap, 0, 0)

        Dim activeIconPen As New Pen(Color.Red, 2)
        If currentIcon IsNot Nothing Then
            DisplayBuffer.DrawRectangle(activeIconPen, currentIcon.iconRectangle)
        End If
        activeIconPen.Dispose()
        DisplayBuffer.Dispose()
        ' The picture box keeps the same Bitmap object, so it is refreshed explicitly to show the
        ' changed pixels.
        pbLayout.Refresh()
    End Sub

    Private Sub buildBaseBitmap()
        Dim errorMessage As String = ""
        ' Rebuilds the face for the launcher selected on frmMain. On a False return, the error is
        ' reported and callers still go on to redraw.
        If Not MyBrnReader.AssembleAPLauncherBitmap(frmMain.cmbSelectedAPLauncher.SelectedIndex, baseBitmap, errorMessage) Then
            errorHandler(True, "Can't display new AP Launcher face!", errorMessage, 5, Nothing)
        End If
    End Sub

    Private Sub nudNumberOfIcons_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudNumberOfIcons.ValueChanged
        If disableGUIEvents Then Exit Sub
        If disableComboEvents Then Exit Sub

        ' Icons are added or removed until the list holds the counter's number, however far it
        ' moved. currentNumberOfIcons then follows the counter.
        Dim newNumberOfIcons As Integer = nudNumberOfIcons.Value

        If newNumberOfIcons = currentNumberOfIcons Then
            Exit Sub
        End If

        If newNumberOfIcons > currentNumberOfIcons Then
            ' For example, going from 3 to 5 runs i = 4 and 5, calling addIcon twice; removal
            ' likewise calls removeLastIcon once per step.
            For i As Integer = currentNumberOfIcons + 1 To newNumberOfIcons
                m_editingCube.AL.addIcon()
            Next
            buildBaseBitmap()
            refreshDisplayBitmap()
        End If

        If newNumberOfIcons < currentNumberOfIcons Then
            For i As Integer = newNumberOfIcons + 1 To currentNumberOfIcons
                m_editingCube.AL.removeLastIcon()
            Next
            ' A removed icon is no longer selected, so no outline or field edit reaches it.
            If Not m_editingCube.AL.icons.Contains(currentIcon) Then currentIcon = Nothing
            buildBaseBitmap()
            refreshDisplayBitmap()
        End If

        currentNumberOfIcons = nudNumberOfIcons.Value

    End Sub

    Private Sub mnuSaveLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveLayout.Click
        ' The result is only reported through DialogResult; neither this nor Cancel undoes edits
        ' already written to the cube's icons.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub mnuCancelLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancelLayout.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The click point is scaled from the picture box size to a 240 by 320 face; for a 120 by 160
    ''' box, a click at (50, 80) becomes (100, 160). Every icon is tested and selectedIcon is
    ''' overwritten, so where rectangles overlap the last icon in the list wins.
    ''' </summary>
    Private Sub pbLayout_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbLayout.MouseUp

        ' transform screen coordinates to icon co-ordinates
        Dim screenX As Integer = e.X * (240 / pbLayout.Width)
        Dim screenY As Integer = e.Y * (320 / pbLayout.Height)

        Dim i As Integer = 0
        Dim selectedIcon As Integer = -1
        Dim icon As IconInfo

        For Each icon In m_editingCube.AL.icons
            If icon.iconRectangle.Contains(screenX, screenY) Then
                selectedIcon = i
            End If
            i = i + 1
        Next

        If selectedIcon > -1 Then
            playSound(Sounds.CLICK, False)
            changeCurrentIcon(selectedIcon)
        End If

    End Sub

    Private Sub nudXPos_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudXPos.ValueChanged
        If updatingIconValues Or currentIcon Is Nothing Then Exit Sub

        ' Each of these four handlers writes one field and rebuilds the whole face, so the preview
        ' follows every step of the numeric box.
        currentIcon.xPos.currentValue = nudXPos.Value
        buildBaseBitmap()
        refreshDisplayBitmap()

    End Sub

    Private Sub nudYPos_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudYPos.ValueChanged
        If updatingIconValues Or currentIcon Is Nothing Then Exit Sub

        currentIcon.yPos.currentValue = nudYPos.Value
        buildBaseBitmap()
        refreshDisplayBitmap()

    End Sub

    Private Sub nudWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudWidth.ValueChanged
        If updatingIconValues Or currentIcon Is Nothing Then Exit Sub

        currentIcon.Width.currentValue = nudWidth.Value
        buildBaseBitmap()
        refreshDisplayBitmap()

    End Sub

    Private Sub nudHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudHeight.ValueChanged
        If updatingIconValues Or currentIcon Is Nothing Then Exit Sub

        currentIcon.Height.currentValue = nudHeight.Value
        buildBaseBitmap()
        refreshDisplayBitmap()

    End Sub

    Private Sub btnMoveIconDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveIconDown.Click
        ' Setting nudYPos.Value raises nudYPos_ValueChanged, which stores the value and redraws. A
        ' step that would pass Maximum is skipped rather than clamped.
        Dim incrementedValue As Integer = nudYPos.Value + 20
        If incrementedValue <= nudYPos.Maximum Then
            nudYPos.Value = incrementedValue
        End If
    End Sub

    Private Sub btnMoveIconUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveIconUp.Click
        Dim incrementedValue As Integer = nudYPos.Value - 20
        ' From 10, a step up would give -10 and is refused, leaving the position at 10 instead of
        ' moving it to 0.
        If incrementedValue >= 0 Then
            nudYPos.Value = incrementedValue
        End If
    End Sub

    Private Sub btnMoveIconRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveIconRight.Click
        Dim incrementedValue As Integer = nudXPos.Value + 20
        If incrementedValue <= nudXPos.Maximum Then
            nudXPos.Value = incrementedValue
        End If
    End Sub

    Private Sub btnMoveIconLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveIconLeft.Click
        Dim incrementedValue As Integer = nudXPos.Value - 20
        If incrementedValue >= 0 Then
            nudXPos.Value = incrementedValue
        End If
    End Sub

    ' New Layout Controls

    Private Sub createDefaultLayouts()

        ' Entries are added in the order they appear in the combo box, which btnSetNewLayout_Click
        ' relies on for its index lookup.
        layouts.Add(New Layout("No Icons", 0, 0))
        layouts.Add(New Layout("Single Icon", 1, 1))
        layouts.Add(New Layout("2x2 Grid", 2, 2))
        layouts.Add(New Layout("2x3 Grid", 2, 3))
        layouts.Add(New Layout("3x3 Grid", 3, 3))
        layouts.Add(New Layout("3x4 Grid", 3, 4))
        layouts.Add(New Layout("4x4 Grid", 4, 4))
        layouts.Add(New Layout("4x5 Grid", 4, 5))
        layouts.Add(New Layout("5x5 Grid", 5, 5))

    End Sub

    Private Sub llNewLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llNewLayout.Click
        ' Only shows the chooser panel; no icons change until btnSetNewLayout_Click runs.
        pnlChooseLayout.Visible = True
        Me.Refresh()
    End Sub

    Private Sub btnSetNewLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetNewLayout.Click

        If cmbSelectedLayout.SelectedIndex < 0 Then
            Exit Sub
        End If

        If layouts.Item(cmbSelectedLayout.SelectedIndex) Is Nothing Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        pnlChooseLayout.Visible = False
        Me.Refresh()

        Dim chosenLayout As Layout = layouts.Item(cmbSelectedLayout.SelectedIndex)
        m_editingCube.AL.createIconTemplate(chosenLayout)

        ' Keeps the counter update below from adding or removing icons on top of the template just
        ' created.
        disableGUIEvents = True

        currentNumberOfIcons = chosenLayout.NumberOfIcons
        nudNumberOfIcons.Value = chosenLayout.NumberOfIcons

        ' The face is rebuilt before an icon is selected, so the outline drawn by
        ' changeCurrentIcon lands on the new face.
        buildBaseBitmap()

        If chosenLayout.NumberOfIcons > 0 Then
            ' changeCurrentIcon first stores the boxes into the previously selected icon object,
            ' which may no longer be in the list after the template replaced it.
            changeCurrentIcon(0)
        Else
            ' The icons are gone, so none stays selected.
            currentIcon = Nothing
            refreshDisplayBitmap()
        End If

        disableGUIEvents = False

        Cursor.Current = Cursors.Default

        Me.Refresh()

    End Sub

    Private Sub btnCancelNewLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelNewLayout.Click

        ' Hides the panel without touching the icons, the counter or the selection.
        pnlChooseLayout.Visible = False
        Me.Refresh()

    End Sub

End Class
