' Defines an attribute that carries one string, stored by the constructor and read or replaced
' through an overridable property.
Namespace Aspose.Obfuscator

Public Class Watermark : Inherits Attribute
    Public Sub New(ByVal data As String)
        m_Mark = data
    End Sub

    Private m_Mark As String

    Public Overridable Property Mark() As String
        Get
            Return m_Mark
        End Get
        Set(ByVal Value As String)
            m_Mark = Value
        End Set
    End Property
End Class
End Namespace
