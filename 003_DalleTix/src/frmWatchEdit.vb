''' <summary>
''' Edits the value of a variable in the simulator's watch list (double-click on it): wWatchEdit holds
''' its name and value; OK with a new value stores it there and sets wWatchEdit.EditWin to 1.
''' </summary>
Public Class frmWatchEdit
    Inherits Form

    Friend WithEvents lblName As New Label With {.TextAlign = ContentAlignment.MiddleRight, .Bounds = New Rectangle(12, 12, 80, 21)}
    Friend WithEvents txtValue As New TextBox With {.Bounds = New Rectangle(98, 12, 110, 21)}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Bounds = New Rectangle(52, 46, 75, 23)}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(133, 46, 75, 23)}

    Public Sub New()
        Text = "Edit Watch"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(220, 80)
        Controls.AddRange(New Control() {lblName, txtValue, btnOK, btnCancel})
        AcceptButton = btnOK : CancelButton = btnCancel
    End Sub

    'The dialog is reused (default instance), so each showing reads the watch
    Private Sub frmWatchEdit_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        lblName.Text = wWatchEdit.Name & " ="
        txtValue.Text = wWatchEdit.Value
        txtValue.SelectAll()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If txtValue.Text.Trim <> wWatchEdit.Value Then wWatchEdit.Value = txtValue.Text.Trim : wWatchEdit.EditWin = 1
        DialogResult = DialogResult.OK
    End Sub
End Class
