''' <summary>
''' Holds a word, one tag it can take and a count that multiplies into a path's score; new instances
''' have empty strings, which equal Nothing and mark an unfilled slot.
''' </summary>
Public Class Word_Tag_Unigram

    Private word1, tag1 As String
    Private c As Double
    Public Sub New()
        word1 = ""
        tag1 = ""
        c = 0
    End Sub
    Public Property w1() As String
        Get
            Return Me.word1
        End Get
        Set(ByVal Value As String)
            Me.word1 = Value

        End Set
    End Property
    Public Property t1() As String
        Get
            Return Me.tag1
        End Get
        Set(ByVal Value As String)
            Me.tag1 = Value


        End Set
    End Property
    Public Property count() As Double
        Get
            Return Me.c
        End Get
        Set(ByVal Value As Double)
            c = Value


        End Set
    End Property
End Class
