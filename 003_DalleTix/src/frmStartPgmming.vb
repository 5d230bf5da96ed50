''' <summary>
''' Start Programming: writes PG with the program's address (the comment on it) and, when given, the
''' LB line of its label, then turns the panel's button into End Programming.
''' </summary>
Public Class frmStartPgmming
    Inherits Form

    Friend WithEvents txtAddress As New TextBox With {.Text = "100", .Bounds = New Rectangle(90, 12, 80, 21)}
    Friend WithEvents txtLabel As New TextBox With {.Bounds = New Rectangle(90, 42, 80, 21)}
    Friend WithEvents txtComment As New TextBox With {.Bounds = New Rectangle(90, 72, 230, 21)}
    Friend WithEvents btnSet As New Button With {.Text = "Set", .Bounds = New Rectangle(164, 106, 75, 23)}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Bounds = New Rectangle(245, 106, 75, 23)}
    ''' <summary>
    ''' Bit 1: the address is valid, bit 2: the label is. Set sends only when both are set (3).
    ''' </summary>
    Private iValid As Integer = 3

    Public Sub New()
        Text = "Start Programming"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(336, 142)
        Controls.AddRange(New Control() {New Label With {.Text = "Address", .Bounds = New Rectangle(12, 15, 75, 21)}, txtAddress, _
                                         New Label With {.Text = "Label", .Bounds = New Rectangle(12, 45, 75, 21)}, txtLabel, _
                                         New Label With {.Text = "Comment", .Bounds = New Rectangle(12, 75, 75, 21)}, txtComment, btnSet, btnCancel})
        AcceptButton = btnSet : CancelButton = btnCancel
    End Sub

    Private Sub frmStartPgmming_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Left = frmDalleTix.Left + (frmDalleTix.Width - Me.Width) / 2
        Me.Top = frmDalleTix.Top + (frmDalleTix.Height - Me.Height) / 2
        'A drive takes no comments
        txtComment.Enabled = AssistantTypes.WinTyp <> 2
    End Sub

    'A program address from 1 to 11119
    Private Sub txtAddress_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtAddress.TextChanged
        Dim bOK As Boolean = IsNumeric(txtAddress.Text) AndAlso Val(txtAddress.Text) = Int(Val(txtAddress.Text)) AndAlso _
                             Val(txtAddress.Text) >= 1 AndAlso Val(txtAddress.Text) < 11120
        iValid = If(bOK, iValid Or 1, iValid And 2)
        txtAddress.ForeColor = If(bOK, Color.Black, Color.Red)
    End Sub

    'No label, or a new name that is no reserved word
    Private Sub txtLabel_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtLabel.TextChanged
        Dim bOK As Boolean = bNewLabel(txtLabel.Text.Trim.ToUpper)
        iValid = If(bOK, iValid Or 2, iValid And 1)
        txtLabel.ForeColor = If(bOK, Color.Blue, Color.Red)
    End Sub

    Private Sub btnSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSet.Click
        If iValid <> 3 Then
            MDMsgBox("One or more Values are Invalid!", MsgBoxStyle.Exclamation, "Start Programming", False, "")
            Exit Sub
        End If
        MakeLoad_Cmd("PG " & CInt(Val(txtAddress.Text)), txtComment.Text.Trim, True, False)
        If txtLabel.Text.Trim.Length > 0 Then MakeLoad_Cmd("LB " & txtLabel.Text.Trim.ToUpper, "", True, False)
        bPgmming(iActiveDoc) = True
        bGlobal(iActiveDoc) = False
        frmDalleTix.btnStartPgmming.Text = "End Programming"
        frmDalleTix.gbGlobal.Text = "Local"
        Me.Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Dispose()
    End Sub
End Class
