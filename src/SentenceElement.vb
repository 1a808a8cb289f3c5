''' <summary>
''' One position of one candidate path: the word–tag entry chosen there and the tag-pair entry
''' linking its tag to the previous position's tag.
''' </summary>
Public Class SentenceElement

    Private WrdTag As New Word_Tag_Unigram()
    Private TagBigram As New Tag_Bigram()
    Public Property WT() As Word_Tag_Unigram
        Get
            Return Me.WrdTag
        End Get
        Set(ByVal Value As Word_Tag_Unigram)
            Me.WrdTag = Value
        End Set
    End Property
    Public Property TB() As Tag_Bigram
        Get
            Return Me.TagBigram
        End Get
        Set(ByVal Value As Tag_Bigram)
            Me.TagBigram = Value
        End Set
    End Property
End Class
