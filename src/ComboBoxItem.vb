''' <summary>
''' Holds a display text, a value string and an XmlElement, all set only by the constructor and
''' exposed through read-only properties, so an entry can lead back to the XML node it was built
''' from.
''' </summary>
Public Class ComboBoxItem
    Private m_Text As String
    Private m_Value As String
    Private m_xmlElm As System.Xml.XmlElement

    Public Sub New(ByVal text As String, ByVal value As String, ByVal xmlElm As System.Xml.XmlElement)
        m_Text = text
        m_Value = value
        m_xmlElm = xmlElm
    End Sub

    Public ReadOnly Property Text() As String
        Get
            Return m_Text
        End Get
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return m_Value
        End Get
    End Property

    Public ReadOnly Property xmlElm() As System.Xml.XmlElement
        Get
            Return Me.m_xmlElm
        End Get
    End Property
End Class
