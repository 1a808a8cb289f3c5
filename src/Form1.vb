''' <summary>
''' Tags each sentence of an input text with part-of-speech tags, using word–tag counts and tag-pair
''' counts read from text files when the form loads. Tables are allocated first and the three files
''' are read, then Input cuts the text into sentences and hands each one to posTagger. posTagger
''' grows a grid of candidate paths in inputSentence, with one row per path and one column per word.
''' It branches for every extra tag a word can take and prunes with Beam. MaximizingResult scores
''' each row as a product of counts, the winning row is appended to Output, and Writefile saves
''' Output after all sentences are done.
''' </summary>
Public Class Form1

#Region "Variable Declaration"
    Dim TB() As Tag_Bigram
    Dim T() As Tags
    Dim WT() As Word_Tag_Unigram
    ''' <summary>
    ''' Candidate paths of the current sentence: each row is a path, column 0 is the start marker
    ''' and column n holds the nth word.
    ''' </summary>
    Dim inputSentence()() As SentenceElement
    Dim TTCount, WTCount, TCount As Integer
    ''' <summary>
    ''' Score of each element, WT.count times TB.count; 0 marks a position with no word.
    ''' </summary>
    Dim Calculation()() As Double
    ''' <summary>
    ''' Product of a row's scores; 1 stays on rows that hold no path.
    ''' </summary>
    Dim Final() As Double
    Dim Highest As Integer
    Dim myCorpus As String
    Dim Output As String
    Dim BeamValue As Integer
#End Region

#Region "Form Methods"
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.loadData()
    End Sub

#End Region


#Region "Core Functions"

    ''' <summary>
    ''' Input must run after all three tables are loaded because it tags while reading, and
    ''' Writefile comes last so Output holds every sentence.
    ''' </summary>
    Private Sub loadData()
        Me.initialize()
        Me.loadTagBigram()
        Me.loadWordTag()
        Me.loadtag()
        Me.Input()
        Me.Writefile()
    End Sub

    Private Sub initializeInputSentence()
        'This function will dynamically initialized the inputSentence with 'SentenceElement' class.
        'SentenceElemet contains Tag_Bigram and Word_Tag_Unigram class.
        ReDim inputSentence(10000)
        ' Runs before each sentence and inside Beam, so each call discards all rows and scores.
        ReDim Calculation(10000)
        ReDim Final(10000)
        Dim i, j As Integer
        For i = 0 To 10000
            ReDim inputSentence(i)(200)
            ReDim Calculation(i)(200)
            ' Final starts at 1 because MaximizingResult multiplies into it and treats a 1 as the
            ' first unused row.
            Final(i) = 1
            For j = 0 To 200
                inputSentence(i)(j) = New SentenceElement
                Calculation(i)(j) = 0
            Next
        Next
    End Sub

    Private Sub initialize()
        Dim i As Integer

        ' Pruning starts once there are more than 10 paths and keeps the best 11.
        BeamValue = 10

        ' At most 10001 bigram and word–tag entries and 51 tags can be loaded.
        ReDim TB(10000)
        ReDim WT(10000)
        ReDim T(50)

        For i = 0 To 10000
            TB(i) = New Tag_Bigram
            WT(i) = New Word_Tag_Unigram
        Next

        For i = 0 To 50
            T(i) = New Tags()
        Next

        TTCount = 0
        TCount = 0
        WTCount = 0
        myCorpus = ""
        Output = ""

    End Sub


#Region "LoadingData"
    Private Sub loadtag()
        Dim path As String = "./Tags.txt"

        If (System.IO.File.Exists(path)) Then
            Dim reader As System.IO.StreamReader = System.IO.File.OpenText(path)
            Dim s As String = reader.ReadLine
            ' A String compared with Nothing treats Nothing as empty, so reading stops at end of
            ' file or at the first empty line; the other loaders do the same.
            While (s <> Nothing)

                T(TCount).T1 = s
                TCount += 1
                s = reader.ReadLine
            End While
            reader.Close()
        End If
    End Sub

    Private Sub loadWordTag()
        Dim j As Integer
        Dim path As String = "./WTag.txt"

        If (System.IO.File.Exists(path)) Then
            Dim reader As System.IO.StreamReader = System.IO.File.OpenText(path)
            Dim s As String = reader.ReadLine
            While (s <> Nothing)
                ' Each line is "word tag count" separated by single spaces; str has four slots, so
                ' seperator cannot take more fields. The count text becomes a Double on
                ' assignment.
                Dim str(3) As String
                seperator(s, str)
                WT(j).w1 = str(0)
                WT(j).t1 = str(1)
                WT(j).count = str(2)
                j += 1
                s = reader.ReadLine
            End While
            reader.Close()
        End If
        WTCount = j
    End Sub

    Private Sub loadTagBigram()
        Dim j As Integer
        Dim path As String = "./TagBigram.txt"

        If (System.IO.File.Exists(path)) Then
            Dim reader As System.IO.StreamReader = System.IO.File.OpenText(path)
            Dim s As String = reader.ReadLine
            ' Lines read as "earlierTag laterTag count", matching how getTagBigram compares t1 and
            ' t2.
            While (s <> Nothing)
                Dim str(3) As String
                seperator(s, str)
                TB(j).t1 = str(0)
                TB(j).t2 = str(1)
                TB(j).count = str(2)
                j += 1
                s = reader.ReadLine
            End While
            reader.Close()
        End If
        TTCount = j
    End Sub

    ''' <summary>
    ''' Text after the last terminator is never tagged; if the file is missing, myCorpus stays empty
    ''' and nothing is tagged.
    ''' </summary>
    Private Sub Input()
        Dim corpus As Char()
        Dim temp As String = ""
        Dim i As Integer
        Dim path As String
        path = "./Input.txt"

        If (System.IO.File.Exists(path)) Then

            Dim reader As System.IO.StreamReader = System.IO.File.OpenText(path)
            myCorpus = reader.ReadToEnd()
            reader.Close()
        End If

        corpus = myCorpus

        For i = 0 To myCorpus.Length - 1
            If corpus(i) = "۔" Then
                ' The space makes seperator return the terminator as a token of its own, e.g. "A
                ' B۔" gives tokens A, B and ۔.
                temp = temp + " " + corpus(i)
                posTagger(temp)
                temp = ""
                ' Skips the one character after the terminator so it does not start the next
                ' sentence.
                i = i + 1
            ElseIf temp <> "" Or (corpus(i) <> vbCr And corpus(i) <> vbLf) Then
                ' Line breaks before a sentence's first word are dropped.
                temp = temp + corpus(i)
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Splits at each single space into str from index 0; two adjacent spaces give an empty field,
    ''' and the text after the last space fills the final field.
    ''' </summary>
    Private Sub seperator(ByVal input As Char(), ByVal str() As String)
        Dim i, j As Integer
        Dim s As String
        For i = 0 To input.Length - 1
            If input(i) = " " Then

                str(j) = s
                s = ""
                j = j + 1
            Else
                s += input(i)
            End If
        Next
        str(j) = s
    End Sub

    Private Sub posTagger(ByVal input As String)
        initializeInputSentence()

        Dim index As Integer = 0
        Dim AvailTags(45) As Integer
        Dim i As Integer
        For i = 0 To 45
            AvailTags(i) = -1
        Next
        Dim Wcount As Integer = 0
        'get the unknown input word and tokenize it and stored it into NewText().
        Dim NewText(1000) As String
        seperator(input, NewText)
        Dim j As Integer
        Dim PathCount, TagBigramIndex, UnknownWord As Integer
        ' Row 0 column 0 is a start marker with tag S0 and counts 1: it scores 1 and gives the
        ' first word a previous tag, and branch copies it into every new row.
        inputSentence(PathCount)(0).TB.t1 = ""
        inputSentence(PathCount)(0).TB.t2 = "S0"
        inputSentence(PathCount)(0).TB.count = 1
        inputSentence(PathCount)(0).WT.w1 = "Start"
        inputSentence(PathCount)(0).WT.t1 = "S0"
        inputSentence(PathCount)(0).WT.count = 1
        PathCount += 1
        Wcount += 1
        ' NextWord checks for another token and TagWord tags it; Wcount stays one ahead of index
        ' because of the start column.
        GoTo NextWord
TagWord:
        ' The bound is read once, so rows that branch adds in this pass are not revisited.
        For j = 0 To PathCount - 1
            If inputSentence(j)(Wcount).WT.w1 = Nothing Then
                ' AvailTags(0) gets the number of lexicon entries for the word, AvailTags(1)
                ' onward their indices.
                getWTag(NewText(index), AvailTags)
                UnknownWord = 0
                ' Unknown word: the row gets tag NN with the last loaded word–tag count, and 39
                ' more rows are branched with tags T(0) to T(38).
                If AvailTags(0) = 0 Then
                    AvailTags(0) = 40
                    UnknownWord = 1
                    inputSentence(j)(Wcount).WT.w1 = NewText(index)
                    inputSentence(j)(Wcount).WT.t1 = "NN"
                    inputSentence(j)(Wcount).WT.count = WT(WTCount - 1).count

                Else
                    ' The row holds the lexicon object itself, so writing its fields would change
                    ' WT.
                    inputSentence(j)(Wcount).WT = WT(AvailTags(1))
                End If
                TagBigramIndex = getTagBigram(inputSentence(j)(Wcount).WT.t1, inputSentence(j)(Wcount - 1).WT.t1)
                ' Unseen tag pair: the row gets its own entry carrying the last loaded bigram
                ' count.
                If (TagBigramIndex = -1) Then
                    inputSentence(j)(Wcount).TB.t1 = inputSentence(j)(Wcount - 1).WT.t1
                    inputSentence(j)(Wcount).TB.t2 = inputSentence(j)(Wcount).WT.t1
                    inputSentence(j)(Wcount).TB.count = TB(TTCount - 1).count
                Else
                    inputSentence(j)(Wcount).TB = TB(TagBigramIndex)
                End If
                ' Each further tag adds a row at index PathCount; e.g. 2 rows and a word with 3
                ' tags give 2 + 2×2 = 6 rows.
                If AvailTags(0) > 1 Then
                    For i = 0 To AvailTags(0) - 2
                        branch(PathCount, j, Wcount, AvailTags(i + 2), TagBigramIndex, UnknownWord, i)
                        PathCount = PathCount + 1
                    Next
                End If
            End If
        Next

        ' Beam sets PathCount to BeamValue + 1 through its ByRef parameter.
        If PathCount > BeamValue Then
            Beam(PathCount, Wcount)
        End If

        Wcount += 1
        index += 1
NextWord:
        ' An empty token, as two adjacent spaces produce, equals Nothing and ends the sentence as
        ' well.
        If (NewText(index) <> Nothing) Then GoTo TagWord
        MaximizingResult()
        ' Starts at column 1 to skip the start marker; tokens are written as word<tag> with no
        ' separator.
        For j = 1 To 200
            If (inputSentence(Highest)(j).WT.w1 = Nothing) Then Exit For
            Output += inputSentence(Highest)(j).WT.w1
            Output += "<"
            Output += inputSentence(Highest)(j).WT.t1
            Output += ">"
        Next

    End Sub

    ''' <summary>
    ''' Makes row emptySlot a copy of row j up to column i-1, sharing those objects, then puts
    ''' another tag at column i: entry WT(index) when check is 0, else the same word with tag
    ''' T(n).T1.
    ''' </summary>
    Private Sub branch(ByVal emptySlot As Integer, ByVal j As Integer, ByVal i As Integer, ByVal index As Integer, ByVal index1 As Integer, ByVal check As Integer, ByVal n As Integer)
        Dim k As Integer
        For k = 0 To i - 1
            inputSentence(emptySlot)(k).WT = inputSentence(j)(k).WT
            inputSentence(emptySlot)(k).TB = inputSentence(j)(k).TB
        Next

        If check = 0 Then
            inputSentence(emptySlot)(i).WT = WT(index)
        Else
            inputSentence(emptySlot)(i).WT.w1 = inputSentence(j)(i).WT.w1
            inputSentence(emptySlot)(i).WT.t1 = T(n).T1
            inputSentence(emptySlot)(i).WT.count = WT(WTCount - 1).count
        End If
        ' The parameter index is reused for the bigram lookup, with the same fallback as in
        ' posTagger.
        index = getTagBigram(inputSentence(emptySlot)(i).WT.t1, inputSentence(emptySlot)(i - 1).WT.t1)
        If (index = -1) Then
            inputSentence(emptySlot)(i).TB.t1 = inputSentence(emptySlot)(i - 1).WT.t1
            inputSentence(emptySlot)(i).TB.t2 = inputSentence(emptySlot)(i).WT.t1
            inputSentence(emptySlot)(i).TB.count = TB(TTCount - 1).count
        Else
            inputSentence(emptySlot)(i).TB = TB(index)
        End If
    End Sub

    ''' <summary>
    ''' Scans the whole WT array and writes matching indices from arr(1) on, with their number in
    ''' arr(0); slots past that number keep values from earlier calls.
    ''' </summary>
    Private Sub getWTag(ByVal str As String, ByVal arr() As Integer)
        Dim temp As Integer = 1

        Dim i As Integer
        For i = 0 To WT.Length - 1
            If WT(i).w1 = str Then
                arr(temp) = i
                temp += 1
            End If
        Next
        arr(0) = temp - 1
    End Sub

    ''' <summary>
    ''' Returns the first index whose t1 is str2 and t2 is str1, or -1; callers pass the current tag
    ''' first.
    ''' </summary>
    Private Function getTagBigram(ByVal str1 As String, ByVal str2 As String) As Integer
        Dim i As Integer
        For i = 0 To TB.Length - 1
            If (TB(i).t1 = str2 And TB(i).t2 = str1) Then
                Return i
            End If
        Next
        Return -1
    End Function

#End Region

#Region "Debugging (print)"
    ''' <summary>
    ''' Debug dump: per row, words with tags and scores, then bigrams with counts; at the first
    ''' unused row it lists Final values up to a 1, then Highest.
    ''' </summary>
    Private Sub print()
        Dim i, j As Integer
        For i = 0 To 10000
            If Me.inputSentence(i)(0).WT.w1 = Nothing Then
                For j = 0 To 10000
                    If (Final(j) = 1) Then
                        RichTextBox1.Text &= Highest
                        Exit Sub
                    End If
                    RichTextBox1.Text &= Final(j)
                    RichTextBox1.Text += vbNewLine
                Next
                Exit For
            End If

            For j = 0 To 200
                If inputSentence(i)(j).WT.w1 = Nothing Then Exit For
                RichTextBox1.Text += inputSentence(i)(j).WT.w1
                RichTextBox1.Text += " "
                RichTextBox1.Text += inputSentence(i)(j).WT.t1
                RichTextBox1.Text += " "
                RichTextBox1.Text &= Calculation(i)(j)

            Next
            RichTextBox1.Text += vbNewLine

            For j = 0 To 200
                If Me.inputSentence(i)(j).TB.t2 = Nothing Then Exit For
                RichTextBox1.Text += inputSentence(i)(j).TB.t1
                RichTextBox1.Text += " "
                RichTextBox1.Text += inputSentence(i)(j).TB.t2
                RichTextBox1.Text += " "
                RichTextBox1.Text &= inputSentence(i)(j).TB.count
                RichTextBox1.Text += " "
            Next
            RichTextBox1.Text += vbNewLine
            RichTextBox1.Text += vbNewLine
        Next

    End Sub
#End Region

#Region "Maximizing Results"
    Public Sub MaximizingResult()
        Dim i, j As Integer
        Dim MaxCal As Double
        For j = 0 To 200
            For i = 0 To 10000
                ' Rows are in use up to the first one without a start word, since branch and Beam
                ' carry column 0 into every row.
                If Me.inputSentence(i)(0).WT.w1 = Nothing Then
                    Exit For
                End If
                ' Empty positions have counts 0 and score 0; column 0 scores 1×1 = 1.
                Calculation(i)(j) = inputSentence(i)(j).WT.count * inputSentence(i)(j).TB.count
            Next
            MaxCal = Calculation(0)(j)
            For i = 0 To 10000
                If Calculation(i)(j) > MaxCal Then
                    MaxCal = Calculation(i)(j)
                End If
            Next

        Next

        ' Final(i) multiplies a row's scores up to its first 0, e.g. 1, 3, 4, 0 gives 12.
        For i = 0 To 10000
            For j = 0 To 200
                If Calculation(i)(j) = 0 Then Exit For
                Final(i) = Final(i) * Calculation(i)(j)
            Next
        Next
        MaxCal = Final(0)
        Highest = 0
        ' Stops at the first Final of 1; on ties the earlier row wins, e.g. 6, 12, 12, 1 gives
        ' Highest 1.
        For i = 0 To 10000
            If Final(i) = 1 Then Exit For
            If (Final(i) > MaxCal) Then
                MaxCal = Final(i)
                Highest = i
            End If
        Next
    End Sub
#End Region

    Private Sub Writefile()

        Dim path As String = "./results.txt"

        Dim writer As System.IO.StreamWriter = New System.IO.StreamWriter(path)
        writer.Write(Me.Output)
        writer.Close()
    End Sub

    ''' <summary>
    ''' Scores rows 0 to emptyslot-1 as products over columns 0 to i, ranks them, and moves the best
    ''' BeamValue + 1 into a fresh grid; callers must have more than BeamValue rows.
    ''' </summary>
    Private Sub Beam(ByRef emptyslot As Integer, ByVal i As Integer)
        emptyslot -= 1
        Dim CalculatedCount(emptyslot) As Double
        Dim tempCal As Double = 1
        Dim j, index As Integer

        For j = 0 To emptyslot
            CalculatedCount(j) = 1
        Next

        For j = 0 To emptyslot
            For index = 0 To i
                tempCal *= inputSentence(j)(index).WT.count * inputSentence(j)(index).TB.count
            Next
            CalculatedCount(j) = tempCal
            tempCal = 1
        Next

        Dim BestIndex(emptyslot) As Integer
        Dim index1 As Integer

        For index1 = 0 To emptyslot
            BestIndex(index1) = -1
        Next

        Dim maxCount As Integer = -1
        ' Each pass takes the highest remaining score and marks it -1; scores are never negative,
        ' so every row is ranked, best first, earlier first on ties.
        For j = 0 To emptyslot
            maxCount = 0
            tempCal = CalculatedCount(0)
            For index = 0 To emptyslot
                If tempCal < CalculatedCount(index) Then
                    tempCal = CalculatedCount(index)
                    maxCount = index
                End If
            Next
            CalculatedCount(maxCount) = -1
            BestIndex(j) = maxCount
        Next

        Dim temp(BeamValue)() As SentenceElement
        Dim k1, k2 As Integer

        For k1 = 0 To BeamValue
            ReDim temp(k1)(i)
        Next

        For k1 = 0 To BeamValue
            For k2 = 0 To i
                temp(k1)(k2) = New SentenceElement
            Next
        Next

        ' The kept rows are the original row arrays, so their columns past i stay empty for later
        ' words.
        For k1 = 0 To BeamValue
            temp(k1) = inputSentence(BestIndex(k1))
        Next

        ' Resetting before copying back leaves rows 11 onward unused.
        Me.initializeInputSentence()

        For k1 = 0 To BeamValue
            inputSentence(k1) = temp(k1)
        Next
        emptyslot = BeamValue + 1
    End Sub
End Class
