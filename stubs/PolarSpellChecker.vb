' A stand-in for the outside spell-checking component that SendMessage, frmOptions and
' frmSpellChecker use; that component can't be had here. Written from those callers: main
' dictionaries (.lex) and the custom dictionary (.dic) are plain word lists, one word a line.
Imports System.IO
Imports System.Text

Namespace PolarSpellChecker

    Public Enum scrCheckingRange
        scrAllText
    End Enum

    ''' <summary>
    ''' What the spelling dialog chose. Cancel is 0, so a dialog closed without a button
    ''' cancels.
    ''' </summary>
    Public Enum sdaSpellDialogAction
        sdaSpellDialogCancel = 0
        sdaSpellDialogReplace
        sdaSpellDialogReplaceAll
        sdaSpellDialogSkipWord
        sdaSpellDialogSkipAll
        sdaSpellDialogAddWord
        sdaSpellDialogUndoLast
        sdaSpellDialogAutoCorrect
    End Enum

    ''' <summary>
    ''' The text box the checker links to. It draws a red wavy line under the ranges the
    ''' checker marks as misspelled; the marks are painted only, not put into the text.
    ''' </summary>
    Public Class SpellCheckRichText
        Inherits RichTextBox

        Friend Marks As New List(Of Point)  ' X = start, Y = length

        Friend Sub SetMarks(ByVal list As List(Of Point))
            Marks = list
            Invalidate()
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            MyBase.WndProc(m)
            If m.Msg = &HF AndAlso Marks.Count > 0 Then DrawMarks()   ' WM_PAINT
        End Sub

        Private Sub DrawMarks()
            Using g As Graphics = CreateGraphics()
                For Each mark As Point In Marks
                    If mark.X + mark.Y > TextLength Then Continue For
                    Dim p1 As Point = GetPositionFromCharIndex(mark.X)
                    Dim p2 As Point = GetPositionFromCharIndex(mark.X + mark.Y - 1)
                    Dim x2 As Integer = p2.X + TextRenderer.MeasureText(Text.Substring(mark.X + mark.Y - 1, 1), Font).Width - 4
                    If p2.Y <> p1.Y OrElse x2 <= p1.X Then x2 = p1.X + 4
                    Dim y As Integer = p1.Y + Font.Height - 1
                    For x As Integer = p1.X To x2 - 2 Step 4
                        g.DrawLine(Pens.Red, x, y, x + 2, y - 2)
                        g.DrawLine(Pens.Red, x + 2, y - 2, x + 4, y)
                    Next
                Next
            End Using
        End Sub
    End Class

    Public Class SpellChecker
        Inherits System.ComponentModel.Component

        ''' <summary>
        ''' Raised by CheckTextControl for each misspelled word of the linked control. The
        ''' handler puts the new text into Replacement (for the replace and auto-correct
        ''' actions) and sets Response; Response comes in as sdaSpellDialogCancel. CanUndo
        ''' says whether an earlier action of this check can be undone.
        ''' </summary>
        Public Event OnCustomDialog(ByVal BadWord As String, ByVal Replacement As StringBuilder, _
                                    ByVal CanUndo As Boolean, ByRef Response As sdaSpellDialogAction)

        Private mainWords As New List(Of String)
        Private mainExact As New HashSet(Of String)(StringComparer.Ordinal)
        Private mainAnyCase As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Private customWords As New List(Of String)
        Private customSet As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Private customPath As String
        Private skipAll As New HashSet(Of String)(StringComparer.Ordinal)
        Private autoCorrect As New Dictionary(Of String, String)(StringComparer.Ordinal)

        Private lastWord As String
        Private lastSuggestions As New List(Of String)

        Private WithEvents linked As SpellCheckRichText
        Private busy As Boolean

        Private bAsYouType As Boolean
        Private bCaseSensitive As Boolean
        Private bUppercase As Boolean
        Private bNumbers As Boolean
        Private bAddresses As Boolean

#Region " Options "
        Public Property LinkedTextControl() As SpellCheckRichText
            Get
                Return linked
            End Get
            Set(ByVal value As SpellCheckRichText)
                If linked IsNot Nothing Then linked.SetMarks(New List(Of Point))
                linked = value
                UpdateMarks()
            End Set
        End Property

        Public Property CheckSpellingAsYouType() As Boolean
            Get
                Return bAsYouType
            End Get
            Set(ByVal value As Boolean)
                bAsYouType = value
                UpdateMarks()
            End Set
        End Property

        Public Property CaseSensitiveCustomDictionaries() As Boolean
            Get
                Return bCaseSensitive
            End Get
            Set(ByVal value As Boolean)
                bCaseSensitive = value
                customSet = New HashSet(Of String)(customWords, If(value, StringComparer.Ordinal, StringComparer.OrdinalIgnoreCase))
                UpdateMarks()
            End Set
        End Property

        Public Property IgnoreWordsInUppercase() As Boolean
            Get
                Return bUppercase
            End Get
            Set(ByVal value As Boolean)
                bUppercase = value
                UpdateMarks()
            End Set
        End Property

        Public Property IgnoreWordsWithNumbers() As Boolean
            Get
                Return bNumbers
            End Get
            Set(ByVal value As Boolean)
                bNumbers = value
                UpdateMarks()
            End Set
        End Property

        Public Property IgnoreInternetAndFileAdresses() As Boolean
            Get
                Return bAddresses
            End Get
            Set(ByVal value As Boolean)
                bAddresses = value
                UpdateMarks()
            End Set
        End Property

        ''' <summary>When False, words of the custom dictionary are suggested too.</summary>
        Public Property SuggestFromMainDictionariesOnly() As Boolean
            Get
                Return bMainOnly
            End Get
            Set(ByVal value As Boolean)
                bMainOnly = value
                lastWord = Nothing
            End Set
        End Property
        Private bMainOnly As Boolean
#End Region

#Region " Dictionaries "
        ''' <summary>Adds a main word list; several can be open at once.</summary>
        Public Sub OpenDictionary(ByVal path As String)
            For Each line As String In File.ReadAllLines(path)
                Dim w As String = line.Trim
                If w <> "" AndAlso mainExact.Add(w) Then
                    mainWords.Add(w)
                    mainAnyCase.Add(w)
                End If
            Next
            lastWord = Nothing
            UpdateMarks()
        End Sub

        Public Sub CreateCustomDictionary(ByVal path As String)
            File.WriteAllText(path, "")
        End Sub

        ''' <summary>Words added from the dialog are written to this file.</summary>
        Public Sub OpenCustomDictionary(ByVal path As String)
            customWords.Clear()
            For Each line As String In File.ReadAllLines(path)
                If line.Trim <> "" Then customWords.Add(line.Trim)
            Next
            customPath = path
            CaseSensitiveCustomDictionaries = bCaseSensitive
            lastWord = Nothing
        End Sub

        Private Sub AddCustomWord(ByVal w As String)
            customWords.Add(w)
            customSet.Add(w)
            If customPath IsNot Nothing Then File.WriteAllLines(customPath, customWords.ToArray)
            lastWord = Nothing
        End Sub

        Private Sub RemoveCustomWord(ByVal w As String)
            customWords.RemoveAt(customWords.LastIndexOf(w))
            customSet = New HashSet(Of String)(customWords, customSet.Comparer)
            If customPath IsNot Nothing Then File.WriteAllLines(customPath, customWords.ToArray)
            lastWord = Nothing
        End Sub

        Private Function IsCorrect(ByVal word As String) As Boolean
            Dim w As String = word.Replace(ChrW(&H2019), "'"c)
            If mainExact.Contains(w) OrElse mainExact.Contains(w.ToLower) Then Return True
            If w = w.ToUpper AndAlso mainAnyCase.Contains(w) Then Return True
            If customSet.Contains(w) OrElse customSet.Contains(w.ToLower) Then Return True
            Return skipAll.Contains(word)
        End Function
#End Region

#Region " Words of a text "
        ''' <summary>
        ''' The words of s that are to be checked, as (start, length), after the Ignore options.
        ''' </summary>
        Private Function FindWords(ByVal s As String) As List(Of Point)
            Dim found As New List(Of Point)
            Dim i As Integer = 0
            Do While i < s.Length
                If Char.IsWhiteSpace(s(i)) Then
                    i += 1
                    Continue Do
                End If
                Dim chunkEnd As Integer = i
                Do While chunkEnd < s.Length AndAlso Not Char.IsWhiteSpace(s(chunkEnd))
                    chunkEnd += 1
                Loop
                If Not (bAddresses AndAlso IsAddress(s.Substring(i, chunkEnd - i))) Then
                    Dim j As Integer = i
                    Do While j < chunkEnd
                        If Char.IsLetterOrDigit(s(j)) Then
                            Dim k As Integer = j
                            Do While k < chunkEnd AndAlso (Char.IsLetterOrDigit(s(k)) OrElse _
                                (IsApostrophe(s(k)) AndAlso k + 1 < chunkEnd AndAlso Char.IsLetter(s(k + 1))))
                                k += 1
                            Loop
                            If IsToCheck(s.Substring(j, k - j)) Then found.Add(New Point(j, k - j))
                            j = k
                        Else
                            j += 1
                        End If
                    Loop
                End If
                i = chunkEnd
            Loop
            Return found
        End Function

        Private Function IsToCheck(ByVal w As String) As Boolean
            Dim hasLetter As Boolean = False, hasDigit As Boolean = False
            For Each c As Char In w
                If Char.IsLetter(c) Then hasLetter = True
                If Char.IsDigit(c) Then hasDigit = True
            Next
            If Not hasLetter Then Return False
            If hasDigit AndAlso bNumbers Then Return False
            If bUppercase AndAlso w = w.ToUpper Then Return False
            Return True
        End Function

        Private Shared Function IsApostrophe(ByVal c As Char) As Boolean
            Return c = "'"c OrElse c = ChrW(&H2019)
        End Function

        Private Shared Function IsAddress(ByVal chunk As String) As Boolean
            Dim lc As String = chunk.ToLower
            Return lc.Contains("://") OrElse lc.Contains("www.") OrElse lc.Contains("\") OrElse _
                lc.StartsWith("/") OrElse (lc.Contains("@") AndAlso lc.Contains("."))
        End Function

        ''' <summary>
        ''' Whether the word of the linked control at character index pos is misspelled; if so,
        ''' start and word give it.
        ''' </summary>
        Public Function IsMisspelledAt(ByVal pos As Integer, ByRef start As Integer, ByRef word As String) As Boolean
            If linked Is Nothing Then Return False
            For Each p As Point In MisspelledWords(linked.Text)
                If pos >= p.X AndAlso pos < p.X + p.Y Then
                    start = p.X
                    word = linked.Text.Substring(p.X, p.Y)
                    Return True
                End If
            Next
            Return False
        End Function

        Private Function MisspelledWords(ByVal s As String) As List(Of Point)
            Dim list As New List(Of Point)
            For Each p As Point In FindWords(s)
                If Not IsCorrect(s.Substring(p.X, p.Y)) Then list.Add(p)
            Next
            Return list
        End Function
#End Region

#Region " Suggestions "
        ''' <summary>How many suggestions there are for word (up to 10).</summary>
        Public Function GetSuggestionCount(ByVal word As String) As Integer
            Return Suggestions(word).Count
        End Function

        ''' <summary>Suggestion number n for word, counted from 1; "" past the end.</summary>
        Public Function GetSuggestion(ByVal word As String, ByVal n As Integer) As String
            Dim list As List(Of String) = Suggestions(word)
            If n < 1 OrElse n > list.Count Then Return ""
            Return list(n - 1)
        End Function

        ''' <summary>
        ''' Loaded words within two edits (insert, delete, change, swap of neighbours) of word,
        ''' ignoring case: fewer edits first, then the same first letter, then a swap, missing or
        ''' extra letter before a changed letter, then the nearer length.
        ''' </summary>
        Private Function Suggestions(ByVal word As String) As List(Of String)
            word = word.Trim.Replace(ChrW(&H2019), "'"c)
            If word = lastWord Then Return lastSuggestions
            Dim low As String = word.ToLower
            Dim found As New List(Of KeyValuePair(Of String, Integer))
            Dim pool As IEnumerable(Of String) = mainWords
            If Not bMainOnly Then pool = System.Linq.Enumerable.Concat(mainWords, customWords)
            If low <> "" Then
                For Each cand As String In pool
                    If Math.Abs(cand.Length - low.Length) > 2 Then Continue For
                    Dim c As String = cand.ToLower
                    Dim d As Integer = Distance(low, c)
                    If d > 2 Then Continue For
                    Dim rank As Integer = d * 1000
                    If c(0) <> low(0) Then rank += 100
                    If Not (SameLetters(low, c) OrElse IsInside(low, c) OrElse IsInside(c, low)) Then rank += 10
                    rank += Math.Abs(c.Length - low.Length)
                    found.Add(New KeyValuePair(Of String, Integer)(cand, rank))
                Next
            End If
            found.Sort(Function(a, b) If(a.Value <> b.Value, a.Value.CompareTo(b.Value), String.CompareOrdinal(a.Key, b.Key)))
            Dim list As New List(Of String)
            For Each kv As KeyValuePair(Of String, Integer) In found
                Dim s As String = kv.Key
                If Char.IsUpper(word(0)) Then s = Char.ToUpper(s(0)) & s.Substring(1)
                If Not list.Contains(s) Then list.Add(s)
                If list.Count = 10 Then Exit For
            Next
            lastWord = word
            lastSuggestions = list
            Return list
        End Function

        ''' <summary>Edits from a to b (insert, delete, change, swap), or 3 when over 2.</summary>
        Private Shared Function Distance(ByVal a As String, ByVal b As String) As Integer
            Dim prev2(b.Length) As Integer, prev(b.Length) As Integer, cur(b.Length) As Integer
            For j As Integer = 0 To b.Length
                prev(j) = j
            Next
            For i As Integer = 1 To a.Length
                cur(0) = i
                Dim rowMin As Integer = i
                For j As Integer = 1 To b.Length
                    Dim cost As Integer = If(a(i - 1) = b(j - 1), 0, 1)
                    Dim v As Integer = Math.Min(Math.Min(prev(j) + 1, cur(j - 1) + 1), prev(j - 1) + cost)
                    If i > 1 AndAlso j > 1 AndAlso a(i - 1) = b(j - 2) AndAlso a(i - 2) = b(j - 1) Then v = Math.Min(v, prev2(j - 2) + 1)
                    cur(j) = v
                    If v < rowMin Then rowMin = v
                Next
                If rowMin > 2 Then Return 3
                Dim t As Integer() = prev2 : prev2 = prev : prev = cur : cur = t
            Next
            Return Math.Min(prev(b.Length), 3)
        End Function

        Private Shared Function SameLetters(ByVal a As String, ByVal b As String) As Boolean
            If a.Length <> b.Length Then Return False
            Dim x As Char() = a.ToCharArray, y As Char() = b.ToCharArray
            Array.Sort(x)
            Array.Sort(y)
            Return New String(x) = New String(y)
        End Function

        ''' <summary>Whether the letters of a appear in b in the same order.</summary>
        Private Shared Function IsInside(ByVal a As String, ByVal b As String) As Boolean
            Dim j As Integer = 0
            For Each c As Char In b
                If j < a.Length AndAlso a(j) = c Then j += 1
            Next
            Return j = a.Length
        End Function
#End Region

#Region " Checking through the dialog "
        Private Class UndoStep
            Public Pos As Integer
            Public Rtf As String        ' the text before the step, Nothing when unchanged
            Public Word As String
            Public Action As sdaSpellDialogAction
        End Class

        ''' <summary>
        ''' Goes through the linked control from the start, raising OnCustomDialog for each
        ''' misspelled word (selected in the control) and carrying out the action chosen.
        ''' </summary>
        Public Sub CheckTextControl(ByVal Range As scrCheckingRange)
            If linked Is Nothing Then Return
            Dim undo As New Stack(Of UndoStep)
            Dim pos As Integer = 0
            Do
                Dim bad As Point = Point.Empty
                Dim found As Boolean = False
                For Each p As Point In MisspelledWords(linked.Text)
                    If p.X >= pos Then
                        bad = p
                        found = True
                        Exit For
                    End If
                Next
                If Not found Then Exit Do

                Dim word As String = linked.Text.Substring(bad.X, bad.Y)
                If autoCorrect.ContainsKey(word) Then
                    ReplaceAt(bad.X, bad.Y, autoCorrect(word))
                    pos = bad.X + autoCorrect(word).Length
                    Continue Do
                End If

                linked.Select(bad.X, bad.Y)
                linked.ScrollToCaret()
                Dim replacement As New StringBuilder
                Dim response As sdaSpellDialogAction = sdaSpellDialogAction.sdaSpellDialogCancel
                RaiseEvent OnCustomDialog(word, replacement, undo.Count > 0, response)

                Dim st As New UndoStep
                st.Pos = bad.X
                st.Word = word
                st.Action = response
                Select Case response
                    Case sdaSpellDialogAction.sdaSpellDialogSkipWord
                        pos = bad.X + bad.Y
                    Case sdaSpellDialogAction.sdaSpellDialogSkipAll
                        skipAll.Add(word)
                        pos = bad.X + bad.Y
                    Case sdaSpellDialogAction.sdaSpellDialogAddWord
                        AddCustomWord(word)
                        pos = bad.X + bad.Y
                    Case sdaSpellDialogAction.sdaSpellDialogReplace
                        st.Rtf = linked.Rtf
                        ReplaceAt(bad.X, bad.Y, replacement.ToString)
                        pos = bad.X + replacement.Length
                    Case sdaSpellDialogAction.sdaSpellDialogReplaceAll, sdaSpellDialogAction.sdaSpellDialogAutoCorrect
                        ' Every later occurrence of the word is replaced too; auto-correct also
                        ' remembers the pair for later checks and for typing.
                        st.Rtf = linked.Rtf
                        If response = sdaSpellDialogAction.sdaSpellDialogAutoCorrect Then autoCorrect(word) = replacement.ToString
                        Dim same As New List(Of Point)
                        For Each p As Point In FindWords(linked.Text)
                            If p.X >= bad.X AndAlso linked.Text.Substring(p.X, p.Y) = word Then same.Add(p)
                        Next
                        For n As Integer = same.Count - 1 To 0 Step -1
                            ReplaceAt(same(n).X, same(n).Y, replacement.ToString)
                        Next
                        pos = bad.X + replacement.Length
                    Case sdaSpellDialogAction.sdaSpellDialogUndoLast
                        If undo.Count > 0 Then
                            Dim last As UndoStep = undo.Pop
                            If last.Rtf IsNot Nothing Then linked.Rtf = last.Rtf
                            Select Case last.Action
                                Case sdaSpellDialogAction.sdaSpellDialogSkipAll
                                    skipAll.Remove(last.Word)
                                Case sdaSpellDialogAction.sdaSpellDialogAddWord
                                    RemoveCustomWord(last.Word)
                                Case sdaSpellDialogAction.sdaSpellDialogAutoCorrect
                                    autoCorrect.Remove(last.Word)
                            End Select
                            pos = last.Pos
                        End If
                        st = Nothing
                    Case Else
                        Exit Do
                End Select
                If st IsNot Nothing Then undo.Push(st)
                UpdateMarks()
            Loop
            UpdateMarks()
        End Sub

        Private Sub ReplaceAt(ByVal start As Integer, ByVal length As Integer, ByVal s As String)
            linked.Select(start, length)
            linked.SelectedText = s
        End Sub
#End Region

#Region " Checking as you type "
        Private Sub UpdateMarks()
            If linked Is Nothing Then Return
            If bAsYouType Then
                linked.SetMarks(MisspelledWords(linked.Text))
            Else
                linked.SetMarks(New List(Of Point))
            End If
        End Sub

        Private Sub linked_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles linked.TextChanged
            If busy Then Return
            If bAsYouType AndAlso autoCorrect.Count > 0 Then AutoCorrectTyped()
            UpdateMarks()
        End Sub

        ''' <summary>A word just ended by typing a separator is replaced by its auto-correction.</summary>
        Private Sub AutoCorrectTyped()
            Dim s As String = linked.Text
            Dim caret As Integer = linked.SelectionStart
            If caret < 2 OrElse caret > s.Length OrElse Char.IsLetterOrDigit(s(caret - 1)) OrElse IsApostrophe(s(caret - 1)) Then Return
            Dim start As Integer = caret - 1
            Do While start > 0 AndAlso (Char.IsLetterOrDigit(s(start - 1)) OrElse IsApostrophe(s(start - 1)))
                start -= 1
            Loop
            Dim word As String = s.Substring(start, caret - 1 - start)
            If Not autoCorrect.ContainsKey(word) Then Return
            busy = True
            ReplaceAt(start, word.Length, autoCorrect(word))
            linked.Select(caret + autoCorrect(word).Length - word.Length, 0)
            busy = False
        End Sub
#End Region

    End Class

End Namespace
