' Sends copy, paste, select-all and clearing commands from the form's controls to the text boxes
' of one function key, chosen by the shared iFunc_Index. Each handler reads iFunc_Index at the
' moment of the click, so the command acts on whichever key that value names then. Index 1 maps to
' the F0 boxes and index 10 to the F9 boxes, one above the key digit. An index outside 1 to 10
' makes every handler do nothing.
Option Strict Off
Option Explicit On
Partial Public Class frmFuncKeys
    Inherits System.Windows.Forms.Form

    'Variables

    'Events
    Private Sub copyCont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copyCont.Click
        ' The mapping is offset by one: iFunc_Index 3 passes txtF2Contents to CopyText, not
        ' txtF3Contents. With no Case Else, a value of 0 or 11 is silently ignored.
        Select Case iFunc_Index
            Case 1
                Call CopyText(txtF0Contents)
            Case 2
                Call CopyText(txtF1Contents)
            Case 3
                Call CopyText(txtF2Contents)
            Case 4
                Call CopyText(txtF3Contents)
            Case 5
                Call CopyText(txtF4Contents)
            Case 6
                Call CopyText(txtF5Contents)
            Case 7
                Call CopyText(txtF6Contents)
            Case 8
                Call CopyText(txtF7Contents)
            Case 9
                Call CopyText(txtF8Contents)
            Case 10
                Call CopyText(txtF9Contents)
        End Select
    End Sub

    Private Sub pasteCont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pasteCont.Click
        ' This uses the same index-to-box mapping as copy. Only the contents box of the chosen key
        ' is handed to PasteText; caption boxes are never paste targets here.
        Select Case iFunc_Index
            Case 1
                Call PasteText(txtF0Contents)
            Case 2
                Call PasteText(txtF1Contents)
            Case 3
                Call PasteText(txtF2Contents)
            Case 4
                Call PasteText(txtF3Contents)
            Case 5
                Call PasteText(txtF4Contents)
            Case 6
                Call PasteText(txtF5Contents)
            Case 7
                Call PasteText(txtF6Contents)
            Case 8
                Call PasteText(txtF7Contents)
            Case 9
                Call PasteText(txtF8Contents)
            Case 10
                Call PasteText(txtF9Contents)
        End Select
    End Sub

    Private Sub selallCont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selallCont.Click
        ' Only the chosen key's contents box goes to SelectAllText; caption boxes are not reached
        ' through this handler.
        Select Case iFunc_Index
            Case 1
                Call SelectAllText(txtF0Contents)
            Case 2
                Call SelectAllText(txtF1Contents)
            Case 3
                Call SelectAllText(txtF2Contents)
            Case 4
                Call SelectAllText(txtF3Contents)
            Case 5
                Call SelectAllText(txtF4Contents)
            Case 6
                Call SelectAllText(txtF5Contents)
            Case 7
                Call SelectAllText(txtF6Contents)
            Case 8
                Call SelectAllText(txtF7Contents)
            Case 9
                Call SelectAllText(txtF8Contents)
            Case 10
                Call SelectAllText(txtF9Contents)
        End Select
    End Sub

    Private Sub clrCaption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clrCaption.Click
        ' Only the caption of the chosen key is emptied, and its contents box keeps its text.
        ' Clearing a key fully needs both this handler and clrContent.
        Select Case iFunc_Index
            Case 1
                txtF0Caption.Text = ""
            Case 2
                txtF1Caption.Text = ""
            Case 3
                txtF2Caption.Text = ""
            Case 4
                txtF3Caption.Text = ""
            Case 5
                txtF4Caption.Text = ""
            Case 6
                txtF5Caption.Text = ""
            Case 7
                txtF6Caption.Text = ""
            Case 8
                txtF7Caption.Text = ""
            Case 9
                txtF8Caption.Text = ""
            Case 10
                txtF9Caption.Text = ""
        End Select
    End Sub

    Private Sub clrContent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clrContent.Click
        ' The box is emptied by direct assignment rather than through a helper. For example,
        ' iFunc_Index 10 empties txtF9Contents while txtF9Caption keeps its text.
        Select Case iFunc_Index
            Case 1
                txtF0Contents.Text = ""
            Case 2
                txtF1Contents.Text = ""
            Case 3
                txtF2Contents.Text = ""
            Case 4
                txtF3Contents.Text = ""
            Case 5
                txtF4Contents.Text = ""
            Case 6
                txtF5Contents.Text = ""
            Case 7
                txtF6Contents.Text = ""
            Case 8
                txtF7Contents.Text = ""
            Case 9
                txtF8Contents.Text = ""
            Case 10
                txtF9Contents.Text = ""
        End Select
    End Sub

End Class
