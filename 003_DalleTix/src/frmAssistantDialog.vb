''' <summary>
''' What the assistant's Program and Variables dialogs share, in the way of frmStartPgmming and
''' frmEncoder: an optional label for the line (a new name, only inside a program), the dialog's rows
''' of fields each with its rule, the comment (none for a drive), Set and Cancel. A field that breaks
''' its rule turns Red and Set refuses while one does; else Set writes the label, then the dialog's
''' lines through MakeLoad_Cmd, the comment with the first.
''' </summary>
Public MustInherit Class frmAssistantDialog
    Inherits Form

    Friend WithEvents txtLabel As New TextBox With {.Width = 120}
    Friend WithEvents txtComment As New TextBox With {.Width = 214}
    Friend WithEvents btnSet As New Button With {.Text = "Set", .Size = New Size(75, 23)}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Size = New Size(75, 23)}
    Private ReadOnly Rules As New Dictionary(Of Control, Func(Of String, Boolean))
    Private iTop As Integer = 12                'top of the next row

    Protected Sub New(ByVal strTitle As String, ByVal bLabel As Boolean)
        Text = strTitle
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        AcceptButton = btnSet : CancelButton = btnCancel
        If bLabel Then AddRow("Label", Rule(txtLabel, Function(s) s.Length = 0 OrElse bNewName(s)))
    End Sub

    'The dialog's command lines, from fields that keep their rules
    Protected MustOverride Function strLines() As String()

    'Adds a row: its caption, then its fields side by side
    Protected Sub AddRow(ByVal strCaption As String, ByVal ParamArray ctls() As Control)
        Controls.Add(New Label With {.Text = strCaption, .Bounds = New Rectangle(12, iTop + 3, 95, 21)})
        Dim iLeft As Integer = 110
        For Each c As Control In ctls
            c.Location = New Point(iLeft, iTop)
            iLeft += c.Width + 6
            Controls.Add(c)
        Next
        iTop += 30
    End Sub

    'Gives a field its rule (on its text, trimmed and upper-case); it is checked as it changes
    Protected Function Rule(ByVal ctl As Control, ByVal bOK As Func(Of String, Boolean)) As Control
        Rules(ctl) = bOK
        AddHandler ctl.TextChanged, Sub() bCheck(ctl)
        Return ctl
    End Function

    'Colours a field by its rule: Red when broken, else Blue
    Protected Function bCheck(ByVal ctl As Control) As Boolean
        Dim bOK As Boolean = Rules(ctl)(strName(ctl))
        ctl.ForeColor = If(bOK, Color.Blue, Color.Red)
        Return bOK
    End Function

    Protected Shared Function strName(ByVal ctl As Control) As String
        Return ctl.Text.Trim.ToUpper
    End Function

    'Where a name stands: in the active program, or for a terminal among its drive type's words
    Private Shared Function flFind(ByVal strName As String) As FNDLBL
        Return wFindLabel(strName, True, DummyUV, AssistantTypes.DrvTyp, If(AssistantTypes.WinTyp = 2, 0, iActiveDoc))
    End Function

    'A name for a new label or variable: no reserved word, and not in use
    Protected Shared Function bNewName(ByVal strName As String) As Boolean
        Return bTestLabel(strName) AndAlso flFind(strName).Table = 0
    End Function

    'A label of the program (what BR and CL go to)
    Protected Shared Function bLabel(ByVal strName As String) As Boolean
        Return flFind(strName).Table = 3
    End Function

    'A variable to read, or with bWrite to set: a user variable or a (writable) drive variable; on a
    'terminal also a name the drive may hold as a user variable
    Protected Shared Function bVariable(ByVal strName As String, ByVal bWrite As Boolean) As Boolean
        Select Case flFind(strName).Table
            Case 1, 2
                Return True
            Case 4
                Dim V As MCode_VAR = If(AssistantTypes.WinTyp = 2, GlobalVFs(iFindVF(GlobalVFs, strName)), CTLe(iActiveDoc).mcRead_MCodeVar(strName))
                Return V.IVF = "v" And (V.RDWR = "w" Or Not bWrite)
            Case 0
                Return AssistantTypes.WinTyp = 2 AndAlso bTestLabel(strName)
        End Select
        Return False
    End Function

    'A value: a number or a variable
    Protected Shared Function bOperand(ByVal strName As String) As Boolean
        Return IsNumeric(strName) OrElse bVariable(strName, False)
    End Function

    'Lists in each box the program's labels (bLabels), or the variables to read or set: user variables,
    'then the drive's
    Protected Shared Sub FillNames(ByVal bLabels As Boolean, ByVal bWrite As Boolean, ByVal ParamArray cbos() As ComboBox)
        Dim Names As New List(Of String)
        If AssistantTypes.WinTyp <> 2 Then
            With CTLe(iActiveDoc)
                Names.AddRange(If(bLabels, .ProgUV.Skip(1), .GlobalUV.Skip(1).Concat(.LocalUV.Skip(1))).Select(Function(UV) UV.UV_Name))
            End With
        End If
        For Each strW As String In If(bLabels, New String() {}, strDrvWords(AssistantTypes.DrvTyp))
            Dim s() As String = strW.Split(" "c)
            If s(1) = "v" And (s(2) = "w" Or Not bWrite) Then Names.Add(s(0))
        Next
        For Each cbo As ComboBox In cbos
            cbo.Items.Clear()
            cbo.Items.AddRange(Names.ToArray)
        Next
    End Sub

    Private Sub frmAssistantDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AddRow("Comment", txtComment)
        btnSet.Location = New Point(164, iTop + 4)
        btnCancel.Location = New Point(245, iTop + 4)
        Controls.AddRange({btnSet, btnCancel})
        ClientSize = New Size(336, iTop + 40)
        Me.Left = frmDalleTix.Left + (frmDalleTix.Width - Me.Width) / 2
        Me.Top = frmDalleTix.Top + (frmDalleTix.Height - Me.Height) / 2
        'Labels only inside a program; a drive takes no comments
        txtLabel.Enabled = AssistantTypes.WinTyp <> 2 AndAlso bPgmming(iActiveDoc)
        txtComment.Enabled = AssistantTypes.WinTyp <> 2
    End Sub

    Private Sub btnSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSet.Click
        If Rules.Keys.Select(AddressOf bCheck).ToList.Contains(False) Then      'each checked, so each is coloured
            MDMsgBox("One or more Values are Invalid!", MsgBoxStyle.Exclamation, Text, False, "")
            Exit Sub
        End If
        MakeLoad_Lines(strName(txtLabel), strLines(), txtComment.Text.Trim)
        Me.Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Dispose()
    End Sub
End Class

''' <summary>
''' Branch To, Branch If, Call Sub and Call Sub If: BR (CL) to a label of the program; the If
''' dialogs add a condition, "BR TOP, I1 = 1", with which the drive goes only when it is not 0.
''' </summary>
Public MustInherit Class frmBranchCall
    Inherits frmAssistantDialog

    Friend WithEvents cboTarget As New ComboBox With {.Width = 120}
    Friend WithEvents cboVariable As New ComboBox With {.Width = 80}
    Friend WithEvents cboCompare As New ComboBox With {.Width = 45, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents cboValue As New ComboBox With {.Width = 75}
    Private ReadOnly strCmd As String, bIf As Boolean

    Protected Sub New(ByVal strTitle As String, ByVal strCmd As String, ByVal bIf As Boolean)
        MyBase.New(strTitle, True)
        Me.strCmd = strCmd : Me.bIf = bIf
        AddRow(If(strCmd = "BR", "Branch To", "Call"), Rule(cboTarget, AddressOf bLabel))
        If Not bIf Then Exit Sub
        cboCompare.Items.AddRange({"=", "<>", "<", ">", "<=", ">="})
        cboCompare.SelectedIndex = 0
        AddRow("If", Rule(cboVariable, AddressOf bOperand), cboCompare, Rule(cboValue, AddressOf bOperand))
    End Sub

    Private Sub frmBranchCall_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FillNames(True, False, cboTarget)
        FillNames(False, False, cboVariable, cboValue)
    End Sub

    Protected Overrides Function strLines() As String()
        Return {strCmd & " " & strName(cboTarget) & If(bIf, ", " & strName(cboVariable) & " " & cboCompare.Text & " " & strName(cboValue), "")}
    End Function
End Class
