' Stand-in for Microsoft.WindowsCE.Forms.InputPanel, the phone's soft keyboard (SIP).
' There is no keyboard here: it only keeps the Enabled state and tells when it changes.
Namespace Microsoft.WindowsCE.Forms
    Public Class InputPanel
        Private m_enabled As Boolean

        Public Event EnabledChanged As EventHandler

        Public Property Enabled() As Boolean
            Get
                Return m_enabled
            End Get
            Set(ByVal value As Boolean)
                If value = m_enabled Then Exit Property
                m_enabled = value
                RaiseEvent EnabledChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' The keyboard's rectangle at the foot of the phone's 240x320 screen.
        ''' </summary>
        Public ReadOnly Property Bounds() As Rectangle
            Get
                Return New Rectangle(0, 240, 240, 80)
            End Get
        End Property
    End Class
End Namespace
