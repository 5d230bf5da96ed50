''' <summary>
''' What the assistant's I/O dialogs share: rows of I/O points, each a copy (Loc) of one point's current
''' setup (its Global port, which InitSettings fills from the program) with its type, active level,
''' source/sink and comment; switches for outputs; the label and comment of the I/O group's dialogs;
''' Set Changes Only; Set and Cancel. A changed entry turns Blue, an invalid one Red. Set refuses while
''' one is invalid; else it writes the label's LB line, then the dialog's lines (the comment with the
''' first, or each row's own), keeps the new setup in the Global ports and closes. Cancel writes nothing.
''' </summary>
Public Class IODialog
    Inherits Form

    'Type names by type code: inputs 0-8 and 11, the analog input's 9 (Volts) and 10 (Current), outputs 16-29
    Protected Shared ReadOnly strTypes() As String = {"USER INPUT", "HOME", "LIMIT PLUS", "LIMIT MINUS", "GO", "STOP", "PAUSE", _
        "JOG PLUS", "JOG MINUS", "Volts", "Current", "RESET", "", "", "", "", "USER OUTPUT", "MOVING", "ERROR", "STALL", "VCHG", "LR", _
        "", "MVGPOS", "ASACTV", "MUACTV", "", "", "", "ATTNOUT"}
    Protected Shared ReadOnly iInputs() As Integer = {0, 1, 2, 3, 4, 5, 6, 7, 8, 11}
    Protected Shared ReadOnly iOutputs() As Integer = {16, 17, 18, 19, 20, 21, 23, 24, 25, 29}
    Protected Shared ReadOnly iAnalog() As Integer = {9, 10}

    ''' <summary>
    ''' One I/O point: the command that sets it (strCmd, then type, active level and, with a source/sink
    ''' box, source/sink), the types it may take, its Global port, the copy edited here and its controls.
    ''' </summary>
    Friend Class IO_ROW
        Public strCmd As String
        Public Codes() As Integer
        Public Glb As IO_PORT, Loc As New IO_PORT
        Public cboType, cboActive, cboSrcSnk As ComboBox
        Public txtComment As TextBox
    End Class
    Friend Rows As New List(Of IO_ROW)
    Friend Outputs As New List(Of CheckBox)     'Tag: the state read

    Friend WithEvents txtLabel As New TextBox
    Friend txtComment As New TextBox
    Friend ckbSetChangesOnly As New CheckBox With {.Text = "Set Changes Only", .Checked = True}
    Friend WithEvents btnSet As New Button With {.Text = "Set", .Size = New Size(75, 23)}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Size = New Size(75, 23)}
    'True: each row has its own comment (the Global dialogs); False: one label and comment (the I/O group's)
    Protected bRowComments As Boolean
    'Where the next row or control goes
    Protected iTop As Integer = 8

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        AcceptButton = btnSet : CancelButton = btnCancel
    End Sub

    'The I/O port of point n: GlobalIO1-4, GlobalI5 (5), GlobalIO7-13. Drive types 5 and 6 set them with
    'S1-S13; the others (IS, OS) keep inputs 1-4 in 1-4, the analog input in 5 and outputs 1-3 in 9-11.
    Protected Shared Function Port(ByVal n As Integer) As IO_PORT
        Return {Nothing, GlobalIO1, GlobalIO2, GlobalIO3, GlobalIO4, GlobalI5, Nothing, GlobalIO7, GlobalIO8, GlobalIO9, _
                GlobalIO10, GlobalIO11, GlobalIO12, GlobalIO13}(n)
    End Function

    Protected Sub AddInputs()
        For i As Integer = 1 To 4 : AddRow("Input " & i, Port(i), "IS = " & i & ", ", iInputs) : Next
    End Sub

    Protected Sub AddAnalog()
        If AssistantTypes.DrvTyp = 5 Or AssistantTypes.DrvTyp = 6 Then
            AddRow("IO 5", GlobalI5, "S5 = ", iAnalog)
        Else
            AddRow("Analog In 5", GlobalI5, "IS = 5, ", iAnalog)
        End If
    End Sub

    Protected Sub AddOutputs()
        For i As Integer = 1 To 3 : AddRow("Output " & i, Port(8 + i), "OS = " & i & ", ", iOutputs) : Next
    End Sub

    'A row for a point, below column heads when it is the first
    Protected Sub AddRow(ByVal strName As String, ByVal P As IO_PORT, ByVal strCmd As String, ByVal Codes() As Integer, _
                         Optional ByVal bSrcSnk As Boolean = False)
        Dim R As New IO_ROW With {.strCmd = strCmd, .Codes = Codes, .Glb = P}
        R.cboType = NewCombo(Codes.Select(Function(c) strTypes(c)).ToArray)
        R.cboActive = NewCombo({"LOW", "HIGH"})
        If bSrcSnk Then R.cboSrcSnk = NewCombo({"SINK", "SOURCE"})
        If bRowComments Then R.txtComment = New TextBox
        Dim Cells() As Control = {New Label With {.Text = strName}, R.cboType, R.cboActive, R.cboSrcSnk, R.txtComment}
        For iHead As Integer = If(Rows.Count = 0, 1, 0) To 0 Step -1
            Dim x As Integer = 12
            For i As Integer = 0 To 4
                If Cells(i) Is Nothing Then Continue For
                Dim C As Control = If(iHead = 1, New Label With {.Text = {"", "Type", If(Codes Is iAnalog, "Level", "Active"), "Src/Snk", "Comment"}(i)}, Cells(i))
                C.SetBounds(x, iTop + If(TypeOf C Is Label, 3, 0), {85, 110, 80, 80, 170}(i), 21)
                Controls.Add(C)
                x += C.Width + 5
            Next
            iTop += 27 - 7 * iHead
        Next
        For Each C As ComboBox In {R.cboType, R.cboActive, R.cboSrcSnk}
            If C IsNot Nothing Then AddHandler C.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) Row_Changed(R, sender)
        Next
        If R.txtComment IsNot Nothing Then AddHandler R.txtComment.TextChanged, Sub() R.Loc.IO_Comment = R.txtComment.Text
        Rows.Add(R)
    End Sub

    Private Function NewCombo(ByVal strItems() As String) As ComboBox
        Dim C As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        C.Items.AddRange(strItems)
        Return C
    End Function

    'An output to switch, on when bOn says so as the dialog loads; only a USER OUTPUT can be switched
    Protected Sub AddOutput(ByVal strName As String, ByVal P As IO_PORT, ByVal bOn As Func(Of Boolean))
        Dim C As New CheckBox With {.Text = strName, .Bounds = New Rectangle(12, iTop, 200, 21)}
        AddHandler C.CheckedChanged, Sub() C.ForeColor = If(C.Checked <> C.Tag, Color.Blue, Color.Black)
        AddHandler Load, Sub()
                             C.Tag = bOn() : C.Checked = C.Tag
                             C.Enabled = P.IO_Type = 16
                         End Sub
        Controls.Add(C)
        Outputs.Add(C)
        iTop += 25
    End Sub

    'A label and its field
    Protected Sub AddField(ByVal strName As String, ByVal C As Control, ByVal iWidth As Integer)
        Controls.Add(New Label With {.Text = strName, .Bounds = New Rectangle(12, iTop + 3, 85, 21)})
        C.Bounds = New Rectangle(102, iTop, iWidth, 21)
        Controls.Add(C)
        iTop += 27
    End Sub

    Private Sub IODialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'The rows show the points as set now; a type the list lacks shows none and is kept
        For Each R As IO_ROW In Rows
            Fill_P1_with_P2(R.Loc, R.Glb)
            R.cboType.SelectedIndex = Array.IndexOf(R.Codes, R.Loc.IO_Type)
            If R.cboActive.Items.Count > 0 Then R.cboActive.SelectedIndex = If(R.Loc.IO_Active = 0, 0, 1)
            If R.cboSrcSnk IsNot Nothing Then R.cboSrcSnk.SelectedIndex = If(R.Loc.IO_SrcSnk = 0, 0, 1)
            If R.txtComment IsNot Nothing Then R.txtComment.Text = R.Loc.IO_Comment
            'A drive takes no comments
            If R.txtComment IsNot Nothing Then R.txtComment.Enabled = AssistantTypes.WinTyp <> 2
        Next
        If Not bRowComments Then
            iTop += 6
            AddField("Label", txtLabel, 110)
            AddField("Comment", txtComment, 230)
        End If
        txtLabel.Enabled = bPgmming(iActiveDoc)
        txtComment.Enabled = AssistantTypes.WinTyp <> 2
        ckbSetChangesOnly.Bounds = New Rectangle(12, iTop + 6, 130, 21)
        Dim iRight As Integer = Controls.Cast(Of Control).Max(Function(C) C.Right)
        btnCancel.Location = New Point(Math.Max(iRight, 250) - 75, iTop + 5)
        btnSet.Location = New Point(btnCancel.Left - 81, iTop + 5)
        Controls.AddRange(New Control() {ckbSetChangesOnly, btnSet, btnCancel})
        ClientSize = New Size(btnCancel.Right + 12, btnCancel.Bottom + 10)
        Me.Left = frmDalleTix.Left + (frmDalleTix.Width - Me.Width) / 2
        Me.Top = frmDalleTix.Top + (frmDalleTix.Height - Me.Height) / 2
    End Sub

    'Takes a row's entries into its copy; the analog input's ranges go with its type (Volts, Current)
    Private Sub Row_Changed(ByVal R As IO_ROW, ByVal sender As ComboBox)
        With R
            If sender Is .cboType AndAlso .cboType.SelectedIndex >= 0 Then
                .Loc.IO_Type = .Codes(.cboType.SelectedIndex)
                If .Codes Is iAnalog Then
                    .cboActive.Items.Clear()
                    .cboActive.Items.AddRange(If(.Loc.IO_Type = 9, {"5 Volts", "10 Volts"}, {"0-20 mA", "4-20 mA"}))
                    .cboActive.SelectedIndex = If(.Loc.IO_Active = 0, 0, 1)
                End If
            End If
            If .cboActive.SelectedIndex >= 0 Then .Loc.IO_Active = .cboActive.SelectedIndex
            If .cboSrcSnk IsNot Nothing AndAlso .cboSrcSnk.SelectedIndex >= 0 Then .Loc.IO_SrcSnk = .cboSrcSnk.SelectedIndex
        End With
        bShow_Rows()
    End Sub

    ''' <summary>
    ''' Colours the rows: changed entries Blue, and Red the type of a row whose function (any type but
    ''' USER INPUT, USER OUTPUT and the analog ones) another point holds too, as a drive refuses it; the
    ''' other points count as they are set. False when one is Red.
    ''' </summary>
    Private Function bShow_Rows() As Boolean
        Dim Types As New List(Of Integer)
        For Each n As Integer In {1, 2, 3, 4, 9, 10, 11, 12}
            Dim R As IO_ROW = Rows.Find(Function(x) x.Glb Is Port(n))
            Types.Add(If(R Is Nothing, Port(n).IO_Type, R.Loc.IO_Type))
        Next
        bShow_Rows = True
        For Each R As IO_ROW In Rows
            With R
                Dim bTwice As Boolean = .Codes IsNot iAnalog AndAlso .Loc.IO_Type <> 0 AndAlso .Loc.IO_Type <> 16 AndAlso _
                                        Types.FindAll(Function(t) t = .Loc.IO_Type).Count > 1
                If bTwice Then bShow_Rows = False
                .cboType.ForeColor = If(bTwice, Color.Red, If(.Loc.IO_Type <> .Glb.IO_Type, Color.Blue, Color.Black))
                .cboActive.ForeColor = If(.Loc.IO_Active <> .Glb.IO_Active, Color.Blue, Color.Black)
                If .cboSrcSnk IsNot Nothing Then .cboSrcSnk.ForeColor = If(.Loc.IO_SrcSnk <> .Glb.IO_SrcSnk, Color.Blue, Color.Black)
            End With
        Next
    End Function

    'No label, or a new name that is no reserved word
    Private Function bLabelOK() As Boolean
        Return bNewLabel(txtLabel.Text.Trim.ToUpper)
    End Function

    Private Sub txtLabel_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtLabel.TextChanged
        txtLabel.ForeColor = If(bLabelOK(), Color.Blue, Color.Red)
    End Sub

    Protected Overridable Function bValid() As Boolean
        Return bLabelOK() And bShow_Rows()
    End Function

    'The lines Set writes, each with its row's comment: here those of the rows changed, of all of them
    'without Set Changes Only
    Protected Overridable Function Lines() As List(Of String())
        Lines = New List(Of String())
        For Each R As IO_ROW In Rows
            With R.Loc
                If ckbSetChangesOnly.Checked And .IO_Type = R.Glb.IO_Type And .IO_Active = R.Glb.IO_Active And .IO_SrcSnk = R.Glb.IO_SrcSnk Then Continue For
                Lines.Add({R.strCmd & .IO_Type & ", " & .IO_Active & If(R.cboSrcSnk Is Nothing, "", ", " & .IO_SrcSnk), .IO_Comment})
            End With
        Next
    End Function

    'True when an output switch differs from the state read, or for all without Set Changes Only
    Protected Function bSend(ByVal C As CheckBox) As Boolean
        Return C.Checked <> C.Tag Or Not ckbSetChangesOnly.Checked
    End Function

    Private Sub btnSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSet.Click
        If Not bValid() Then
            MDMsgBox("One or more Values are Invalid!", MsgBoxStyle.Exclamation, Text, False, "")
            Exit Sub
        End If
        Dim strComment As String = txtComment.Text.Trim
        If txtLabel.Text.Trim.Length > 0 Then
            MakeLoad_Cmd("LB " & txtLabel.Text.Trim.ToUpper, strComment, True, False)
            strComment = ""
        End If
        For Each L As String() In Lines()
            MakeLoad_Cmd(L(0), If(bRowComments, L(1), strComment), True, False)
            strComment = ""
        Next
        For Each R As IO_ROW In Rows : Fill_P1_with_P2(R.Glb, R.Loc) : Next
        Me.Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Dispose()
    End Sub
End Class
