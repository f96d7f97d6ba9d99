''' <summary>
''' A ComboBox item: shown as Text, carrying a Value and two tags. The settings save and restore its
''' tags as Description and Id.
''' </summary>
Public Class ComboboxItem
    Public Property Text As String
    Public Property Value As String
    Public Property Tag As Object
    Public Property Tag2 As Object

    Public Sub New(ByVal strText As String, ByVal strValue As String, ByVal objTag As Object, ByVal objTag2 As Object)
        Text = strText
        Value = strValue
        Tag = objTag
        Tag2 = objTag2
    End Sub

    Public Property Description As Object
        Get
            Return Tag
        End Get
        Set(value As Object)
            Tag = value
        End Set
    End Property

    Public Property Id As Object
        Get
            Return Tag2
        End Get
        Set(value As Object)
            Tag2 = value
        End Set
    End Property

    Public ReadOnly Property HexColor As Object
        Get
            Return Tag
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class
