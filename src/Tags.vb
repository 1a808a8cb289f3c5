''' <summary>
''' Holds one tag name read from a line of the tag list.
''' </summary>
Public Class Tags
    Private Tag As String
    Public Sub New()
        Tag = ""
    End Sub
    Public Property T1() As String
        Get
            Return Me.Tag
        End Get
        Set(ByVal Value As String)
            Me.Tag = Value

        End Set
    End Property
End Class
