''' <summary>
''' What the assistant's motion dialogs share (frmGlobalMotionVars, frmMoveTo, frmSlewAt,
''' frmSetPosition, frmSetMAMPosition, frmHoming), in the way of frmEncoder: a label (LB) while
''' programming in an editor, the comment of the first line (none on a terminal), Set Changes Only
''' where a dialog offers it (its designer checks the box), Set and Cancel. A field is a control whose
''' Tag names the drive variable it starts from; it turns Red when refused and Blue when changed.
''' </summary>
Public Class frmMotionDialog
    Inherits Form

    Friend WithEvents txtLabel As New TextBox With {.Bounds = New Rectangle(60, 8, 100, 20), .TextAlign = HorizontalAlignment.Center, .TabIndex = 0}
    Friend WithEvents txtComment As New TextBox With {.ForeColor = Color.FromArgb(0, 192, 0), .TabIndex = 100}
    Friend WithEvents ckbSetChangesOnly As New CheckBox With {.Text = "Set Changes Only", .AutoSize = True, .TabIndex = 101}
    Friend WithEvents btnSet As New Button With {.Text = "Set", .Size = New Size(71, 23), .TabIndex = 102}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Size = New Size(71, 23), .TabIndex = 103}
    Private ReadOnly lblComment As New Label With {.Text = "Comment", .AutoSize = True}
    ''' <summary>
    ''' The fields, in the order of their lines, with the text each showed at load.
    ''' </summary>
    Private ReadOnly strLoaded As New Dictionary(Of Control, String)

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ControlBox = False : ShowInTaskbar = False : StartPosition = FormStartPosition.Manual
        Controls.AddRange(New Control() {New Label With {.Text = "Label", .Location = New Point(12, 11), .AutoSize = True}, txtLabel, _
                                         lblComment, txtComment, ckbSetChangesOnly, btnSet, btnCancel})
    End Sub

    ''' <summary>
    ''' After the dialog's own Load: shows the fields' current values, then stacks the comment, Set
    ''' Changes Only and the buttons below the lowest field and centres the dialog on frmDalleTix.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        For Each ctl As Control In Controls
            If TypeOf ctl.Tag Is String Then
                ctl.Text = strRead_Var(ctl.Tag)
                strLoaded(ctl) = ctl.Text
                AddHandler ctl.TextChanged, AddressOf Check_Fields
            End If
        Next
        Check_Fields(Nothing, Nothing)
        txtLabel.Enabled = bPgmming(iActiveDoc) And AssistantTypes.WinTyp = 1
        txtComment.Enabled = AssistantTypes.WinTyp <> 2
        ckbSetChangesOnly.Visible = ckbSetChangesOnly.Checked
        Dim iTop As Integer = Controls.Cast(Of Control).Except(New Control() {lblComment, txtComment, ckbSetChangesOnly, btnSet, btnCancel}).Max(Function(c) c.Bottom) + 12
        lblComment.Location = New Point(12, iTop + 3)
        txtComment.Bounds = New Rectangle(70, iTop, ClientSize.Width - 82, 20)
        iTop += 30
        ckbSetChangesOnly.Location = New Point(12, iTop)
        If ckbSetChangesOnly.Checked Then iTop += 26
        btnSet.Location = New Point(ClientSize.Width \ 2 - 77, iTop)
        btnCancel.Location = New Point(ClientSize.Width \ 2 + 6, iTop)
        ClientSize = New Size(ClientSize.Width, iTop + 35)
        Me.Left = frmDalleTix.Left + (frmDalleTix.Width - Me.Width) / 2
        Me.Top = frmDalleTix.Top + (frmDalleTix.Height - Me.Height) / 2
    End Sub

    'Checks every field, as one may bound another: Red when refused, Blue when changed, else Black
    Private Sub Check_Fields(ByVal sender As Object, ByVal e As EventArgs)
        For Each ctl As Control In strLoaded.Keys
            ctl.ForeColor = If(Not bValid(ctl), Color.Red, If(ctl.Text <> strLoaded(ctl), Color.Blue, Color.Black))
        Next
    End Sub

    'No label, or a new name that is no reserved word
    Private Sub txtLabel_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtLabel.TextChanged
        txtLabel.ForeColor = If(bNewLabel(txtLabel.Text.Trim.ToUpper), Color.Blue, Color.Red)
    End Sub

    ''' <summary>
    ''' Whether a field's text is accepted: by default a whole number (32 bits).
    ''' </summary>
    Protected Overridable Function bValid(ByVal ctl As Control) As Boolean
        Return bWhole(ctl.Text, Integer.MinValue, Integer.MaxValue)
    End Function

    Protected Shared Function bWhole(ByVal strValue As String, ByVal dMin As Double, ByVal dMax As Double) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(strValue.Trim, "^-?\d{1,10}$") AndAlso Val(strValue) >= dMin AndAlso Val(strValue) <= dMax
    End Function

    ''' <summary>
    ''' The dialog's lines: by default "NAME = value" for each changed field, or for every field when
    ''' Set Changes Only is cleared (or not offered).
    ''' </summary>
    Protected Overridable Function strLines() As IEnumerable(Of String)
        Return strLoaded.Keys.Where(Function(c) c.Text <> strLoaded(c) Or Not ckbSetChangesOnly.Checked).Select(Function(c) c.Tag.ToString & " = " & c.Text.Trim)
    End Function

    'Writes the label, then the lines, the comment with the first; refuses while anything is Red
    Private Sub btnSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSet.Click
        If txtLabel.ForeColor = Color.Red Or strLoaded.Keys.Any(Function(c) Not bValid(c)) Then
            MDMsgBox("One or more Values are Invalid!", MsgBoxStyle.Exclamation, Text, False, "")
            Exit Sub
        End If
        MakeLoad_Lines(txtLabel.Text.Trim.ToUpper, strLines(), txtComment.Text.Trim)
        Me.Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Dispose()
    End Sub
End Class
