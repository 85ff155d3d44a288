Imports System.Windows.Forms
Imports Microsoft.WindowsCE.Forms
Imports Microsoft.WindowsMobile.PocketOutlook
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

End Class
