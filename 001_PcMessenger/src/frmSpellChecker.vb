' Shows one misspelled word with its suggestions and records the user's choice for the calling
' code. The caller fills oSpell, BadWord, Replacement and CanUndo before showing the form. Each
' action button stores an sdaSpellDialogAction in oResponse and closes the form. The change
' buttons also write the chosen text into Replacement. Suggestions come from oSpell, and the
' Change To box drives which buttons are enabled.
Imports PolarSpellChecker

Public Class frmSpellChecker

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public oSpell As SpellChecker
    ''' <summary>
    ''' Shared with the caller and rewritten in place, so any reference the caller holds sees the
    ''' chosen text after the form closes.
    ''' </summary>
    Public Replacement As System.Text.StringBuilder
    Public BadWord As String
    Public CanUndo As Boolean
    Public oResponse As sdaSpellDialogAction

    Private Sub frmSpellChecker_Load(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) _
                                     Handles MyBase.Load

        Dim bolDoCaps As Boolean = False

        ' Adding a word is offered only when Udp._strDcDict holds something other than whitespace.
        If Udp._strDcDict.Trim.Length <= 0 Then btnAdd.Enabled = False

        Dim lSuggestionCount As Integer = oSpell.GetSuggestionCount(BadWord)

        If lSuggestionCount = 0 Then
            Me.lstSuggestions.Items.Add("( No suggestions )")
            lstSuggestions.Enabled = False
            txtChangeTo.Text = ""
        Else
            ' A word counts as all caps when upper-casing leaves it unchanged, so "TEH" turns a
            ' suggestion "the" into "THE". A word with no letters, such as "123", also passes this
            ' test.
            If BadWord.Trim = UCase(BadWord.Trim) Then bolDoCaps = True
            ' Suggestion indices run from 1 to the count, not from 0.
            For n As Integer = 1 To lSuggestionCount
                If bolDoCaps Then
                    Me.lstSuggestions.Items.Add(UCase(oSpell.GetSuggestion(BadWord, n)))
                Else
                    Me.lstSuggestions.Items.Add(oSpell.GetSuggestion(BadWord, n))
                End If
            Next
            ' Setting the index raises SelectedIndexChanged, which already copies the item into
            ' txtChangeTo. The next line gives the same result directly.
            Me.lstSuggestions.SelectedIndex = 0
            txtChangeTo.Text = lstSuggestions.Items(0).ToString

        End If

        txtBadWord.Text = BadWord

        ' Called directly because assigning an unchanged Text, such as "" to "", raises no
        ' TextChanged. This keeps the buttons in step with the initial text.
        txtChangeTo_TextChanged(txtChangeTo, New System.EventArgs)
        btnUndoLast.Enabled = CanUndo

    End Sub

    Private Sub txtChangeTo_TextChanged(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                 Handles txtChangeTo.TextChanged

        ' Every action that needs replacement text is enabled only while the box is non-empty.
        If txtChangeTo.Text <> "" Then
            btnChangeAll.Enabled = True
            btnChange.Enabled = True
            btnAutoCurrect.Enabled = True
            btnSuggest.Enabled = True
        Else
            btnChangeAll.Enabled = False
            btnChange.Enabled = False
            btnAutoCurrect.Enabled = False
            btnSuggest.Enabled = False
        End If

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                             Handles btnAdd.Click

        oResponse = sdaSpellDialogAction.sdaSpellDialogAddWord
        Me.Close()

    End Sub

    Private Sub lstSuggestions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSuggestions.SelectedIndexChanged
        ' Guards against the event firing when the selection is cleared, for example by
        ' Items.Clear in btnSuggest_Click.
        If lstSuggestions.SelectedItem IsNot Nothing Then
            txtChangeTo.Text = lstSuggestions.SelectedItem.ToString
        End If
    End Sub

    Private Sub btnIgnore_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnIgnore.Click

        oResponse = sdaSpellDialogAction.sdaSpellDialogSkipWord
        Me.Close()

    End Sub

    Private Sub btnChangeAll_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) _
                                   Handles btnChangeAll.Click

        ' Clearing and appending, instead of assigning a new StringBuilder, keeps the caller's
        ' instance.
        Replacement.Remove(0, Replacement.ToString.Length)
        Replacement.Append(txtChangeTo.Text)

        oResponse = sdaSpellDialogAction.sdaSpellDialogReplaceAll
        Me.Close()

    End Sub

    Private Sub btnChange_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnChange.Click

        Replacement.Remove(0, Replacement.ToString.Length)
        Replacement.Append(txtChangeTo.Text)

        oResponse = sdaSpellDialogAction.sdaSpellDialogReplace
        Me.Close()

    End Sub

    Private Sub btnIgnoreAll_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) _
                                   Handles btnIgnoreAll.Click

        oResponse = sdaSpellDialogAction.sdaSpellDialogSkipAll
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnCancel.Click

        oResponse = sdaSpellDialogAction.sdaSpellDialogCancel
        Me.Close()

    End Sub

    Private Sub btnUndoLast_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) _
                                       Handles btnUndoLast.Click

        oResponse = sdaSpellDialogAction.sdaSpellDialogUndoLast
        Me.Close()

    End Sub

    Private Sub btnAutoCurrect_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) _
                                     Handles btnAutoCurrect.Click

        Replacement.Remove(0, Replacement.ToString.Length)
        Replacement.Append(txtChangeTo.Text)

        oResponse = sdaSpellDialogAction.sdaSpellDialogAutoCorrect
        Me.Close()

    End Sub

    Private Sub btnSuggest_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) _
                                       Handles btnSuggest.Click

        ' Looks up suggestions for the edited text, not for BadWord, so the user can refine a
        ' guess. Unlike the load step, no all-caps conversion is applied here.
        Dim lSuggestionCount As Integer = oSpell.GetSuggestionCount(txtChangeTo.Text)

        If lSuggestionCount = 0 Then
            Me.lstSuggestions.Items.Clear()
            Me.lstSuggestions.Items.Add("( No suggestions )")
            ' Once disabled here or at load, the list is only re-enabled by a later successful
            ' lookup.
            lstSuggestions.Enabled = False
        Else
            Me.lstSuggestions.Items.Clear()
            For n As Integer = 1 To lSuggestionCount
                Me.lstSuggestions.Items.Add(oSpell.GetSuggestion(txtChangeTo.Text, n))
            Next
            Me.lstSuggestions.SelectedIndex = 0
            lstSuggestions.Enabled = True
            ' Replacing the text raises TextChanged, which re-evaluates the button states.
            txtChangeTo.Text = lstSuggestions.Items(0).ToString

        End If

    End Sub

End Class
