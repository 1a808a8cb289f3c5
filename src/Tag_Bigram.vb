''' <summary>
''' Holds two adjacent tags, t1 before t2, and a count that multiplies into a path's score; new
''' instances have empty tags and count 0.
''' </summary>
Public Class Tag_Bigram

    Private tag1, tag2 As String
    Private c As Double
    Public Sub New()
        tag1 = ""
        tag2 = ""
        Me.count = 0
    End Sub
    Public Property t1() As String
        Get
            Return Me.tag1
        End Get
        Set(ByVal Value As String)
            Me.tag1 = Value
        End Set
    End Property
    Public Property t2() As String
        Get
            Return Me.tag2
        End Get
        Set(ByVal Value As String)
            Me.tag2 = Value
        End Set
    End Property
    Public Property count() As Double
        Get
            Return Me.c
        End Get
        Set(ByVal Value As Double)
            Me.c = Value
        End Set
    End Property

End Class
