' Runs a find and replace dialog over the active editor, CTLe(iActiveDoc).rtbEditor. Load fills
' the combo boxes from the shared strFind and strReplace histories and starts searching at the end
' of the current selection. Each Find, Replace or Replace All click first merges the typed text
' into those histories, then calls the editor's Find from iIndex and moves iIndex past the hit.
' Pattern holds the whole word and match case flags set by the check boxes. When a search runs off
' the end, the user is asked whether to wrap back to position 0.
Option Explicit On
Imports System.Windows.Forms.RichTextBoxFinds

Public Class frmFind
    ''' <summary>
    ''' Character position where the next search starts, shared by Find, Replace and Replace All; it
    ''' is moved past each hit and set to 0 when the user chooses to wrap.
    ''' </summary>
    Dim iIndex As Integer
    Friend Shared Pattern As System.Windows.Forms.RichTextBoxFinds = System.Windows.Forms.RichTextBoxFinds.WholeWord   'kept for Find Next
    Friend Shared strLastFind As String = ""      'the text the last search used, kept for Find Next
    ''' <summary>
    ''' Stays False until Load finishes, so check box events raised during setup do not change
    ''' Pattern.
    ''' </summary>
    Dim bLoaded As Boolean = False
    ''' <summary>
    ''' Find text already merged into the history, so clicking again with the same typed text does
    ''' not rebuild the list.
    ''' </summary>
    Dim strOldFind As String = ""
    Dim strOldReplace As String = ""

    Private Sub frmFind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iTempCt As Integer
        Dim CTL As RichTextBoxEx
        With Me
            .Icon = frmDalleTix.Icon
            .Left = frmDalleTix.Left + ((frmDalleTix.Width - .Width) / 2)
            .Top = frmDalleTix.Top + ((frmDalleTix.Height - .Height) / 2)
        End With

        With cboFind
            .Items.Clear()
            If iFindCt > 0 Then
                For iTempCt = 0 To iFindCt - 1
                    .Items.Add(strFind(iTempCt))
                Next
            End If
            .Text = strNewFind
        End With
        CTL = CTLe(iActiveDoc).rtbEditor
        ' Starting after the current selection means a hit that is already selected is not found
        ' again.
        iIndex = CTL.SelectionStart + CTL.SelectionLength
        ' Every load starts from whole word only, whatever flags Find Next had kept in the shared
        ' Pattern.
        Pattern = System.Windows.Forms.RichTextBoxFinds.WholeWord
        If iReplaceCt > 0 Then
            With cboReplace
                .Items.Clear()
                ' A blank first entry, selected below, lets the replace box open empty while the
                ' history is still in the list.
                .Items.Add("")
                For iTempCt = 0 To iReplaceCt - 1
                    .Items.Add(strReplace(iTempCt))
                Next
                .SelectedIndex = 0
            End With
        End If
        If bReplace Then
            lblReplace.Visible = True
            cboReplace.Visible = True
            btnReplace.Text = "Replace"
            btnReplaceAll.Visible = True
        End If
        bLoaded = True
    End Sub

    ''' <summary>
    ''' Moves newly typed find text to the front of the history, drops older copies of it, and
    ''' rewrites strFind and iFindCt from the list.
    ''' </summary>
    Private Sub Fill_Find_Array()
        Dim iTempCt As Integer = 0
        ' This local loop counter hides the form's iIndex, so rebuilding the history leaves the
        ' search position alone.
        Dim iIndex As Integer
        With cboFind
            strLastFind = .Text
            ' Only text that was typed, not picked from the list, is merged in.
            If .SelectedIndex < 0 Then
                If .Text <> strOldFind Then
                    strNewFind = .Text
                    If .Text.Length > 0 Then
                        .Items.Clear()
                        .Items.Add(.Text)
                        iTempCt = iTempCt + 1

                        If Not IsNothing(strFind) Then
                            For iIndex = 0 To strFind.Length - 1
                                If Not IsNothing(strFind(iIndex)) Then
                                    If .Text <> (strFind(iIndex)) Then
                                        .Items.Add(strFind(iIndex))
                                        iTempCt = iTempCt + 1
                                    End If
                                End If
                            Next
                        End If
                        ' ReDim gives upper bound iTempCt, one slot more than is filled: with
                        ' history {"a","b"} and "b" typed, the list becomes "b","a" and strFind
                        ' gets three slots with the last left Nothing, which the Nothing checks
                        ' above skip.
                        ReDim strFind(iTempCt)
                        For iIndex = 0 To iTempCt - 1
                            strFind(iIndex) = .Items(iIndex).ToString
                        Next

                    End If
                    ' Empty find text leaves iTempCt at 0, so the count drops to 0 while strFind
                    ' keeps its entries.
                    iFindCt = iTempCt
                End If
                strOldFind = .Text
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same merge as Fill_Find_Array for the replace history, but it does not compare with
    ''' strOldReplace, so any typed replace text rebuilds the list.
    ''' </summary>
    Private Sub Fill_Replace_Array()
        Dim iTempCt As Integer = 0
        Dim iIndex As Integer
        With cboReplace
            If .SelectedIndex < 0 Then
                strNewReplace = .Text
                If .Text.Length > 0 Then
                    .Items.Clear()
                    .Items.Add(.Text)
                    iTempCt = iTempCt + 1
                    If Not IsNothing(strReplace) Then
                        For iIndex = 0 To strReplace.Length - 1
                            If Not IsNothing(strReplace(iIndex)) Then
                                If .Text <> (strReplace(iIndex)) Then
                                    .Items.Add(strReplace(iIndex))
                                    iTempCt = iTempCt + 1
                                End If
                            End If
                        Next
                    End If
                    ReDim strReplace(iTempCt)
                    For iIndex = 0 To iTempCt - 1
                        strReplace(iIndex) = .Items(iIndex).ToString
                    Next
                End If
                iReplaceCt = iTempCt
            End If
            strOldReplace = .Text
        End With
    End Sub

    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        Dim CTL As RichTextBoxEx
        Dim iIndexTest As Integer
        Dim iret As MsgBoxResult
        ' The first click on "Replace..." only shows the replace controls; later clicks do the
        ' replacing.
        If btnReplace.Text = "Replace..." Then
            btnReplace.Text = "Replace"
            btnReplaceAll.Visible = True
            lblReplace.Visible = True
            cboReplace.Visible = True
        Else
            CTL = CTLe(iActiveDoc).rtbEditor
            Call Fill_Find_Array()
            Call Fill_Replace_Array()

            ' The third argument is ignoreCase, True unless MatchCase is set, so the selection
            ' only counts as a hit under the same case rule Find uses.
            If CTL.SelectionLength > 0 AndAlso String.Compare(CTL.SelectedText, cboFind.Text, (Pattern And System.Windows.Forms.RichTextBoxFinds.MatchCase) = 0) = 0 Then
                CTL.SelectedText = cboReplace.Text
                iIndex = CTL.SelectionStart
            End If
            ' Find selects the next hit, so each click replaces the selected hit and highlights
            ' the next one for the following click.
            iIndexTest = CTL.Find(cboFind.Text, iIndex, Pattern)
            If iIndexTest >= 0 Then
                iIndex = iIndexTest + cboFind.Text.Length
                CTLe(iActiveDoc).rtbEditor.Focus()
            Else
                iret = MDMsgBox("At end of program, continue from begining?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Find Results", False, "")
                If iret = MsgBoxResult.Yes Then
                    ' Wrapping only resets the position; the search from the start happens on the
                    ' next click.
                    iIndex = 0
                End If
            End If
            CTL = Nothing
        End If

    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Dim iIndexTest As Integer
        Dim iret As MsgBoxResult
        Call Fill_Find_Array()

        ' Find highlights the hit, and scrolling to the caret brings it into view.
        iIndexTest = CTLe(iActiveDoc).rtbEditor.Find(cboFind.Text, iIndex, Pattern)
        If iIndexTest >= 0 Then
            iIndex = iIndexTest + cboFind.Text.Length
            CTLe(iActiveDoc).rtbEditor.ScrollToCaret()
            CTLe(iActiveDoc).rtbEditor.Focus()
        Else
            iret = MDMsgBox("At end of program, continue from begining?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Replace Results", False, "")
            If iret = MsgBoxResult.Yes Then
                iIndex = 0
            End If
        End If
    End Sub

    Private Sub ckbWholeWord_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbWholeWord.CheckedChanged
        If bLoaded Then
            If ckbWholeWord.Checked Then
                ' Each check box sets or clears only its own flag, leaving the other flag in
                ' Pattern as it was.
                Pattern = Pattern Or System.Windows.Forms.RichTextBoxFinds.WholeWord
            Else
                Pattern = Pattern And Not System.Windows.Forms.RichTextBoxFinds.WholeWord
            End If
        End If
    End Sub

    Private Sub ckbMatchCase_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbMatchCase.CheckedChanged
        If bLoaded Then
            If ckbMatchCase.Checked Then
                Pattern = Pattern Or System.Windows.Forms.RichTextBoxFinds.MatchCase
            Else
                Pattern = Pattern And Not System.Windows.Forms.RichTextBoxFinds.MatchCase
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()      'closing disposes it too; on Mono a plain Dispose leaves the main window deaf to keys
    End Sub

    Private Sub btnReplaceAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplaceAll.Click
        Dim CTL As RichTextBoxEx
        Dim iIndexTest As Integer
        Dim iRepCt As Integer
        Dim iret As MsgBoxResult
        CTL = CTLe(iActiveDoc).rtbEditor
        Call Fill_Find_Array()
        Call Fill_Replace_Array()

        ' The loop ends only when the user declines to go on from the start.
        Do
            iIndexTest = CTL.Find(cboFind.Text, iIndex, Pattern)
            If iIndexTest >= 0 Then
                iRepCt = iRepCt + 1
                If CTL.SelectionLength > 0 Then
                    CTL.SelectedText = cboReplace.Text
                End If
                ' Resuming after the inserted text stops a replacement that contains the find
                ' text, such as "a" to "aa", from being matched again.
                iIndex = iIndexTest + cboReplace.Text.Length
            Else
                ' iRepCt is not reset when wrapping, so the count shown is a running total over
                ' all passes.
                iret = MDMsgBox("Replaced " & Microsoft.VisualBasic.Strings.Format(iRepCt) & " occurances of """ & cboReplace.Text & """." & vbCrLf & _
                                "Continue from begining?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Replace All", False, "")
                If iret = MsgBoxResult.Yes Then
                    iIndex = 0
                Else
                    CTLe(iActiveDoc).rtbEditor.Focus()
                    Exit Do
                End If
            End If

        Loop
        CTL = Nothing
    End Sub

End Class
