''' <summary>
''' What the assistant dialogs built on it share, in the way of frmEncoder: an optional label (an LB
''' line before the commands, only inside a program block), rows of fields, a comment (none for a
''' drive), Set and Cancel. Load centres the dialog on frmDalleTix and shows the current values
''' (ShowValues). A field that is not valid turns red, a changed one blue. Set refuses when a field
''' is not valid; else it writes the label and the command (strCommand) with the comment through
''' MakeLoad_Cmd, and closes. Cancel writes nothing.
''' </summary>
Public MustInherit Class frmAssistantDialog
    Inherits Form

    Friend WithEvents txtLabel As New TextBox
    Friend WithEvents txtComment As New TextBox
    Friend WithEvents btnSet As New Button With {.Text = "Set"}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel"}
    'Top of the next row
    Private iTop As Integer = 12

    Protected Sub New(ByVal strTitle As String)
        Text = strTitle
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        AcceptButton = btnSet : CancelButton = btnCancel
        AddRow("Label", txtLabel)
    End Sub

    'Adds a field below the last one, after its caption; a field with no caption (a check box) spans
    'the row
    Protected Sub AddRow(ByVal strCaption As String, ByVal C As Control)
        If strCaption.Length > 0 Then Controls.Add(New Label With {.Text = strCaption, .Bounds = New Rectangle(12, iTop + 3, 130, 21)})
        C.Bounds = If(strCaption.Length > 0, New Rectangle(145, iTop, 150, 21), New Rectangle(12, iTop, 283, 21))
        Controls.Add(C)
        iTop += 30
    End Sub

    'Fills the fields with the current values
    Protected MustOverride Sub ShowValues()

    'The command line that Set writes
    Protected MustOverride Function strCommand() As String

    'Colours a field: red when its entry is not valid, blue when it was changed; tells whether it is
    'valid
    Protected Function ShowState(ByVal C As Control, ByVal bValid As Boolean, ByVal bChanged As Boolean) As Boolean
        C.ForeColor = If(Not bValid, Color.Red, If(bChanged, Color.Blue, Color.Black))
        Return bValid
    End Function

    'Colours the fields that can be invalid and tells whether all are valid. The label: none, or a new
    'name that is no reserved word.
    Protected Overridable Function bShowStates() As Boolean
        Dim strLabel As String = txtLabel.Text.Trim.ToUpper
        Return ShowState(txtLabel, strLabel.Length = 0 OrElse (bTestLabel(strLabel) AndAlso _
                         wFindLabel(strLabel, True, DummyUV, AssistantTypes.DrvTyp, iActiveDoc).Table = 0), strLabel.Length > 0)
    End Function

    Private Sub frmAssistantDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Not Controls.Contains(btnSet) Then
            AddRow("Comment", txtComment)
            btnSet.Bounds = New Rectangle(139, iTop + 4, 75, 23)
            btnCancel.Bounds = New Rectangle(220, iTop + 4, 75, 23)
            Controls.AddRange(New Control() {btnSet, btnCancel})
            ClientSize = New Size(307, iTop + 40)
        End If
        Me.Left = frmDalleTix.Left + (frmDalleTix.Width - Me.Width) / 2
        Me.Top = frmDalleTix.Top + (frmDalleTix.Height - Me.Height) / 2
        'A label starts a line of a program block only, and a drive takes no comments
        txtLabel.Enabled = bPgmming(iActiveDoc) And AssistantTypes.WinTyp <> 2
        txtComment.Enabled = AssistantTypes.WinTyp <> 2
        ShowValues()
    End Sub

    Private Sub txtLabel_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtLabel.TextChanged
        bShowStates()
    End Sub

    Private Sub btnSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSet.Click
        If Not bShowStates() Then
            MDMsgBox("One or more Values are Invalid!", MsgBoxStyle.Exclamation, Text, False, "")
            Exit Sub
        End If
        If txtLabel.Text.Trim.Length > 0 Then MakeLoad_Cmd("LB " & txtLabel.Text.Trim.ToUpper, "", True, False)
        MakeLoad_Cmd(strCommand(), txtComment.Text.Trim, True, False)
        Me.Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Dispose()
    End Sub
End Class
