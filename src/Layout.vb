''' <summary>
''' Holds a named icon grid size, across by down, that APLauncher.createIconTemplate turns into
''' icons. ToString returns the name, so the object shows as its name wherever it is displayed as
''' text.
''' </summary>
Public Class Layout
    Private m_name As String
    Private m_NumberOfIcons As Integer
    Private m_iconsX As Integer
    Private m_iconsY As Integer


    Public Overrides Function ToString() As String
        Return m_name
    End Function

    Public ReadOnly Property Name() As String
        Get
            Return m_name
        End Get
    End Property
    Public ReadOnly Property NumberOfIcons() As Integer
        Get
            ' The count is worked out from the two sides rather than read from the stored count.
            ' For example, 4 across by 3 down gives 12, and a zero on either side gives 0.
            Return m_iconsX * m_iconsY
        End Get
    End Property
    Public ReadOnly Property iconsX() As Integer
        Get
            Return m_iconsX
        End Get
    End Property
    Public ReadOnly Property iconsY() As Integer
        Get
            Return m_iconsY
        End Get
    End Property

    Public Sub New(ByVal name As String, ByVal iconsX As Integer, ByVal iconsY As Integer)
        m_name = name
        m_NumberOfIcons = iconsX * iconsY
        m_iconsX = iconsX
        m_iconsY = iconsY
    End Sub

End Class
