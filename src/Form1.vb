' Holds the controls and per-form state of a tabbed Windows Forms window for a Windows CE device.
' A single tab control carries pages for an application launcher, media, weather, cube images,
' quick dial, animation and about text, and an InputPanel controls the device's soft keyboard.
' Event handlers bound to these fields share the state variables declared below the designer
' region. Dispose releases the designer's component container before handing over to the base
' form.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports Microsoft.WindowsCE.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The designer puts non-visual components into this container. Dispose frees it only when the
    ''' form is disposed explicitly and the container was actually created.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Private mainMenu1 As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to each control. Assigning a new
    ''' object to one of these fields moves its handlers to that object.
    ''' </summary>
    Friend WithEvents mnuHome As System.Windows.Forms.MenuItem
    Friend WithEvents mnu As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpAPLauncher As System.Windows.Forms.TabPage
    Friend WithEvents tpMedia As System.Windows.Forms.TabPage
    Friend WithEvents tpAbout As System.Windows.Forms.TabPage
    Friend WithEvents txtAbout As System.Windows.Forms.TextBox
    Friend WithEvents btnDefaults As System.Windows.Forms.Button
    Friend WithEvents llThread As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' InputPanel comes from Microsoft.WindowsCE.Forms and lets the form show, hide and react to
    ''' the on-screen keyboard of the device.
    ''' </summary>
    Friend WithEvents ipSip As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pbIconPressed As System.Windows.Forms.PictureBox
    Friend WithEvents pbIcon As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtLAName As System.Windows.Forms.TextBox
    Friend WithEvents btnLAopen As System.Windows.Forms.Button
    Friend WithEvents txtLAparams As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLApath As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pbHubIcon As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tpWeather As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkWeatherDLroam As System.Windows.Forms.CheckBox
    Friend WithEvents chkWeatherDL As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbCelsius As System.Windows.Forms.ComboBox
    Friend WithEvents llBeer As System.Windows.Forms.LinkLabel
    Friend WithEvents txtWeatherLocationCode As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnLocation As System.Windows.Forms.Button
    Friend WithEvents txtWeatherLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tpCube As System.Windows.Forms.TabPage
    Friend WithEvents pbCubeAnimPreview As System.Windows.Forms.PictureBox
    Friend WithEvents pbCubeC0 As System.Windows.Forms.PictureBox
    Friend WithEvents pbCubeB0 As System.Windows.Forms.PictureBox
    Friend WithEvents pbCubeA0 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCubeA0 As System.Windows.Forms.Label
    Friend WithEvents lblCubeC0 As System.Windows.Forms.Label
    Friend WithEvents lblCubeB0 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents tpQuickDial As System.Windows.Forms.TabPage
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtSpoolInfo As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents tpAnim As System.Windows.Forms.TabPage
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents btnPreviewAnimation As System.Windows.Forms.Button
    Friend WithEvents btnBackupCubeFiles As System.Windows.Forms.Button
    Friend WithEvents cmbCubeAnimationType As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, and other managed objects
        ' must not be touched then, so the container is released only on an explicit Dispose.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on both paths so that the base form always releases its own window resources.
        MyBase.Dispose(disposing)
    End Sub

#End Region

    ''' <summary>
    ''' These are compile-time constants with consecutive values 0, 1 and 2. They are inlined
    ''' wherever they are used.
    ''' </summary>
    Const icoOpen As Integer = 0
    Const icoClose As Integer = 1
    Const icoFile As Integer = 2

    ''' <summary>
    ''' This field starts at 0 until it is assigned, as every Integer field does.
    ''' </summary>
    Private MenuMode As Integer

    ''' <summary>
    ''' This field is Nothing until its first assignment, so any comparison against it has to allow
    ''' for Nothing.
    ''' </summary>
    Private txtOldValue As String

    'Launcher Applications variables
    Dim currentALcube As Cube
    ''' <summary>
    ''' This field starts at 0, which is also a valid index. Code reading it cannot tell "unset"
    ''' apart from "first entry".
    ''' </summary>
    Dim lastALcubeindex As Integer
    Dim currentALicon As IconInfo
    Dim LAiconpath As String
    Dim LAiconpressedpath As String

    'MH Gui variables
    Dim currentMHicon As IconInfo
    Dim MHiconpath As String
    Dim MHiconpressedpath As String
    Dim MHiconplayingpath As String
    Dim MHiconplayingpressedpath As String

    'Quick Dial variables
    Dim selectedContact As Integer

    ''' <summary>
    ''' These Boolean flags all start as False. formInitialised and formBeingInitialised are
    ''' separate fields, so one can be True while the other is False.
    ''' </summary>
    Private displayedCubeSides As Boolean
    Private formInitialised As Boolean
    Private formBeingInitialised As Boolean
    ''' <summary>
    ''' A Bitmap holds native GDI memory until it is disposed. Replacing the object referenced here
    ''' leaves the previous bitmap alive until it is disposed or finalized.
    ''' </summary>
    Private animatingNextImage As Drawing.Bitmap

    ''' <summary>
    ''' An ArrayList stores its elements as Object, so each element read from it needs a cast. The
    ''' field is Nothing until a list is created.
    ''' </summary>
    Dim advancedSettings As ArrayList

End Class
