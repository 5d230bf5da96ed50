''' <summary>
''' The gate of Update Firmware: frmUpgrade runs only when this returns OK, for an unlock code it can verify.
''' No code, and no rule to make or check one, is known, so no entry verifies: every code is refused and the
''' gate returns Cancel.
''' </summary>
Public Class frmUnlock
    Inherits Form
    Friend txtCode As New TextBox With {.UseSystemPasswordChar = True, .Location = New Point(12, 32), .Width = 256}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(112, 64), .Size = New Size(75, 23)}
    Friend btnCancel As New Button With {.Text = "Cancel", .Location = New Point(193, 64), .Size = New Size(75, 23), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.Text = "Unlock Firmware Update"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(280, 98)
        Me.Controls.AddRange({New Label With {.Text = "Unlock code:", .Location = New Point(12, 12), .AutoSize = True}, txtCode, btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    'No unlock code is known, so none verifies
    Private Function bVerify(ByVal strCode As String) As Boolean
        Return False
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If bVerify(txtCode.Text) Then
            Me.DialogResult = DialogResult.OK
        Else
            txtCode.Text = ""
            MDMsgBox("Invalid unlock code.", MsgBoxStyle.Exclamation, "Update Firmware", False, "")
        End If
    End Sub

    'Closed, it is disposed, so the next one starts with an empty code
    Private Sub frmUnlock_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
End Class
