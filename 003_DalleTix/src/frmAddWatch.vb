''' <summary>
''' Dialog for picking one watch name. The radio buttons refill the combo box with inputs, user
''' variables or the active document's device variables, and store that choice in the shared
''' iAddWatch so the next opening restores it. Selecting or typing in the combo box copies its text
''' to the shared strNewWatch, which the caller reads once the dialog closes with OK or Cancel.
''' </summary>
Public Class frmAddWatch

    Private Sub frmAddWatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' An iAddWatch of 0 means no category has been picked yet. Values 1 to 3 re-check the last
        ' used button, and its CheckedChanged handler then refills the list.
        Select Case iAddWatch
            Case 0
                cboVariable.Items.Clear()
                cboVariable.Text = "select"
                ' Cleared so the caller gets no name unless the user selects or types one.
                strNewWatch = ""
            Case 1
                rbtnInput.Checked = True
            Case 2
                rbtnUserVar.Checked = True
            Case 3
                rbtnVar.Checked = True
        End Select

    End Sub
    Private Sub rbtnInput_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnInput.CheckedChanged
        iAddWatch = 1
        ' Unsorted keeps the fixed order In, I1 to I6.
        cboVariable.Sorted = False
        With cboVariable.Items
            .Clear()
            .Add("In")
            .Add("I1")
            .Add("I2")
            .Add("I3")
            .Add("I4")
            .Add("I5")
            .Add("I6")
        End With
        cboVariable.SelectedIndex = 0
    End Sub

    Private Sub rbtnUserVar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnUserVar.CheckedChanged
        'ADD USER VARIABLES to WATCHLIST Combo Box
        iAddWatch = 2
        With cboVariable
            .Sorted = True
            FillUserVars(cboVariable)
            If .Items.Count > 0 Then
                .SelectedIndex = 0
            End If
        End With
    End Sub

    Private Sub rbtnVar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnVar.CheckedChanged
        iAddWatch = 3
        cboVariable.Sorted = False
        ' Lists the variables of the Device of the document at index iSimActDoc.
        FillVars(cboVariable, Doc_Win(iSimActDoc).Device)
        cboVariable.SelectedIndex = 0
    End Sub

    Private Sub btnAddWatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddWatch.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Dispose()
    End Sub

    Private Sub cboVariable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVariable.SelectedIndexChanged
        strNewWatch = cboVariable.Text
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub cboVariable_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVariable.TextChanged
        ' Tracking typed text as well lets a name that is not in the list become the watch.
        strNewWatch = cboVariable.Text
    End Sub

End Class
