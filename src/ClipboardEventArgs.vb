''' <summary>
''' Event arguments that carry one string, set once by the constructor and read back through the
''' read-only Text property.
''' </summary>
Public Class ClipboardEventArgs
    Inherits EventArgs

    Private m_text As String
    Public ReadOnly Property Text() As String
        Get
            Return m_text
        End Get
    End Property

    Public Sub New(ByVal str As String)
        m_text = str
    End Sub
End Class
