''' <summary>
''' Runs Form1's Load the program's way in a fresh folder of its own and reads back results.txt.
''' One class, since each test changes the current directory.
''' </summary>
Public Class Form1Tests

    ' NN, VB, JJ, PP, SM and T6 to T40: 40 tags, so unknown-word forks have T(0) to T(38).
    Private Shared ReadOnly FortyTags As String =
        String.Join(vbLf, "NN VB JJ PP SM".Split().Concat(Enumerable.Range(6, 35).Select(Function(n) "T" & n)))

    Private Shared Function Tag(tagsText As String, wordTags As String, bigrams As String, inputText As String) As String
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Directory.SetCurrentDirectory(folder)
        File.WriteAllText("Tags.txt", tagsText)
        File.WriteAllText("WTag.txt", wordTags)
        File.WriteAllText("TagBigram.txt", bigrams)
        If inputText IsNot Nothing Then File.WriteAllText("Input.txt", inputText)
        Dim form As New Tagger.Form1()
        form.Show()
        form.Close()
        Return File.ReadAllText("results.txt")
    End Function

    <Fact>
    Public Sub TagsEachSentenceByItsBestPath()
        ' علی is unknown; اچھا's second row (JJ) wins through a fork; the CRLF line break does not
        ' stick to کتاب; text after the last ۔ is left out.
        Dim result = Tag(FortyTags,
            "آیا VB 4" & vbLf & "کتاب NN 6" & vbLf & "اچھا RB 1" & vbLf & "اچھا JJ 5" & vbLf &
            "ہے VB 7" & vbLf & "۔ SM 9" & vbLf & "UNK UNK 1",
            "S0 NN 5" & vbLf & "S0 VB 2" & vbLf & "NN VB 4" & vbLf & "VB SM 8" & vbLf & "NN JJ 6" & vbLf &
            "NN RB 2" & vbLf & "JJ VB 3" & vbLf & "RB VB 3" & vbLf & "X X 1",
            "علی آیا۔" & vbCrLf & "کتاب اچھا ہے۔ باقی")
        Assert.Equal("علی<NN>آیا<VB>۔<SM>کتاب<NN>اچھا<JJ>ہے<VB>۔<SM>", result)
    End Sub

    <Fact>
    Public Sub BeamKeepsPathZeroWhenItScoresBest()
        ' زید forks 39 paths; the VB fork (5) beats path 0 (NN, 3) at first, but NN then PP scores 300.
        Dim result = Tag(FortyTags, "کے PP 1" & vbLf & "UNK UNK 1",
            "S0 VB 5" & vbLf & "S0 NN 3" & vbLf & "NN PP 100" & vbLf & "X X 1", "زید کے۔ ")
        Assert.Equal("زید<NN>کے<PP>۔<NN>", result)
    End Sub

    <Fact>
    Public Sub WritesEmptyResultsWithoutInput()
        Assert.Equal("", Tag(FortyTags, "UNK UNK 1", "X X 1", Nothing))
    End Sub
End Class
