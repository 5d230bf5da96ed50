''' <summary>
''' File ▸ New: asks the program type (its extension) and name, and whether to open it in a new
''' window. Sets strNewFileName (in the user directory) and bNewWin; OK when a name was given.
''' </summary>
Public Class frmNewDocument
    Inherits Form

    Private ReadOnly strExts() As String = {".ixt", ".axt", ".mxt", ".lxt"}
    Friend WithEvents cboType As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Bounds = New Rectangle(100, 12, 220, 21)}
    Friend WithEvents txtName As New TextBox With {.Bounds = New Rectangle(100, 42, 220, 21)}
    Friend WithEvents ckbNewWin As New CheckBox With {.Text = "Open in a new window", .Checked = True, .Bounds = New Rectangle(100, 70, 220, 21)}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Bounds = New Rectangle(164, 102, 75, 25)}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(245, 102, 75, 25)}

    Public Sub New()
        Text = "New Program"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(336, 140)
        cboType.Items.AddRange(New String() {"LMDxM (*.ixt)", "MAI (*.axt)", "MDI (*.mxt)", "LYNX/uLynx (*.lxt)"})
        cboType.SelectedIndex = 0
        Controls.AddRange(New Control() {New Label With {.Text = "Program type", .Bounds = New Rectangle(12, 15, 85, 21)}, cboType, _
                                         New Label With {.Text = "Name", .Bounds = New Rectangle(12, 45, 85, 21)}, txtName, ckbNewWin, btnOK, btnCancel})
        AcceptButton = btnOK : CancelButton = btnCancel
    End Sub

    'The dialog is reused (default instance), so each showing proposes a fresh name
    Private Sub frmNewDocument_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        txtName.Text = "Program" & (iDoc_Ct + 1)
        txtName.SelectAll()
        ActiveControl = txtName
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If txtName.Text.Trim.Length = 0 Then Exit Sub
        strNewFileName = IO.Path.Combine(strUser_Dir, IO.Path.ChangeExtension(txtName.Text.Trim, strExts(cboType.SelectedIndex)))
        bNewWin = ckbNewWin.Checked
        DialogResult = DialogResult.OK
    End Sub
End Class
