''' <summary>
''' A dialog for adding, editing and applying the active document's global user variables, each a
''' name, a value and a comment. On load, the document's GlobalUV array is cloned into LclUV and
''' shown in the list view. btnNew then adds or overwrites entries in both LclUV and the list, and
''' marks the indices it touches in iChanges. btnSet writes LclUV back into the document's GlobalUV,
''' sends a "VA" command for every entry or only the changed ones, and closes the form. LclUV and
''' iChanges are used from index 1, and LclUV(n) appears as list row n - 1.
''' </summary>
Public Class frmGlobalUserVars
''' <summary>
''' Working array of labels, filled from index 1 up to iLabelCT, which holds both its upper bound
''' and the label count.
''' </summary>
Dim LclUV() As StartUpModule.USER_VAR
Dim iLabelCT As Integer = 0
''' <summary>
''' A nonzero entry marks that index as added or overwritten; zero means unchanged.
''' </summary>
Dim iChanges() As Integer    'workspace needed to save user selected changes to be set
Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
    Dim sTest As StartUpModule.FNDLBL
    Dim i As Integer            'return from message box (yes or no)
    ' The same button acts as Edit or Save depending on its caption; selecting a list row sets it
    ' to Edit. Edit only copies the focused row into the text boxes, so the next click runs the
    ' save path below.
    If btnNew.Text = "Edit" Then
        Dim item As ListViewItem = lvGlobalUV.FocusedItem
        txtName.Text = item.SubItems(0).Text
        txtValue.Text = item.SubItems(1).Text
        txtComment.Text = item.SubItems(2).Text
        item = Nothing
        btnNew.Text = "Save"
        txtName.Focus()
        Return
    End If
    ' The returned Table and TblLoc pick the case: TblLoc 0 adds a new label, Table 1 offers an
    ' overwrite, and any other result is rejected as a reserved word.
    sTest = StartUpModule.wFindLabel(txtName.Text, True, LclUV, StartUpModule.ANSI_Win(StartUpModule.iActiveCom).Device, StartUpModule.iActiveDoc)
    If sTest.TblLoc = 0 Then
        Dim lvi As New ListViewItem(txtName.Text)
        lvi.SubItems.Add(txtValue.Text)
        lvi.SubItems.Add(txtComment.Text)
        lvGlobalUV.Items.Add(lvi)
        iLabelCT += 1
        ' Grows the array by one and keeps the 1-based slot, e.g. count 3 puts the new label in
        ' LclUV(4) and list row 3.
        ReDim Preserve LclUV(iLabelCT)
        LclUV(iLabelCT) = New StartUpModule.USER_VAR
        LclUV(iLabelCT).UV_Name = txtName.Text
        If txtValue.Text.Length > 0 Then
            LclUV(iLabelCT).UV_Value = txtValue.Text
        Else
            ' An empty value is stored as "0", so the "VA name = value" command built in btnSet
            ' always has a value for new labels.
            LclUV(iLabelCT).UV_Value = "0"
        End If
        LclUV(iLabelCT).UV_Comment = txtComment.Text
        ReDim Preserve iChanges(iLabelCT)
        ' Storing the index itself makes the mark nonzero, because indices start at 1.
        iChanges(iLabelCT) = iLabelCT       'need to dim user changes
    ElseIf sTest.Table = 1 Then
        i = StartUpModule.MDMsgBox("Label already exists. Overwrite?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "Global Label", False, "")
        If i = vbYes Then
            ' Repeats the lookup with the second argument False and keeps only its TblLoc, which
            ' locates the entry in both LclUV and the list.
            sTest.TblLoc = StartUpModule.wFindLabel(txtName.Text, False, LclUV, StartUpModule.ANSI_Win(StartUpModule.iActiveCom).Device, StartUpModule.iActiveDoc).TblLoc
            ' List rows are 0-based, while LclUV is 1-based.
            Dim itemy As ListViewItem = lvGlobalUV.Items(sTest.TblLoc - 1)
            itemy.SubItems(0).Text = txtName.Text
            LclUV(sTest.TblLoc).UV_Name = txtName.Text
            itemy.SubItems(1).Text = txtValue.Text
            LclUV(sTest.TblLoc).UV_Value = txtValue.Text
            itemy.SubItems(2).Text = txtComment.Text
            LclUV(sTest.TblLoc).UV_Comment = txtComment.Text
            itemy = Nothing
            iChanges(sTest.TblLoc) = sTest.TblLoc       'need to dim user changes
        End If
    Else
        i = StartUpModule.MDMsgBox("Label exists as a RESERVED WORD. Choose another name!", MsgBoxStyle.Exclamation, "Global Label", False, "")
        txtName.Focus()
    End If
    txtName.Focus()
End Sub

Private Sub frmGlobalUserVars_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Centers this form over the main DalleTix form.
    Me.Left = DalleTix.frmDalleTix.Left + ((DalleTix.frmDalleTix.Width - Me.Width) / 2)
    Me.Top = DalleTix.frmDalleTix.Top + ((DalleTix.frmDalleTix.Height - Me.Height) / 2)
    txtName.Text = ""
    txtValue.Text = "0"
    txtComment.Text = ""
    If Not IsNothing(StartUpModule.CTLe(StartUpModule.iActiveDoc).GlobalUV) Then
        LclUV = CType(StartUpModule.CTLe(StartUpModule.iActiveDoc).GlobalUV.Clone(), StartUpModule.USER_VAR())    'a copy: an overwrite reaches the program's list only through Set
        ' UBound equals the count because slot 0 is unused.
        iLabelCT = UBound(StartUpModule.CTLe(StartUpModule.iActiveDoc).GlobalUV)
        ReDim Preserve iChanges(iLabelCT)   'need to dim user changes
        With lvGlobalUV        'the listview control in VB not VBA
            .Clear()
            .Columns.Add("Name")
            .Columns.Add("Value")
            .Columns.Add("Comment")
            ' The comment column takes the width left after the first two columns, less 4 pixels.
            .Columns(2).Width = (lvGlobalUV.Width - (.Columns(0).Width + .Columns(1).Width)) - 4
            For i As Integer = 1 To iLabelCT
                Dim lvi As New ListViewItem(LclUV(i).UV_Name)
                lvi.SubItems.Add(LclUV(i).UV_Value.ToString)
                lvi.SubItems.Add(LclUV(i).UV_Comment)
                .Items.Add(lvi)
                iChanges(iLabelCT) = 0       'dim changes cells to none
            Next
        End With
    End If
    ' When WinTyp is 2, comments cannot be entered.
    If StartUpModule.AssistantTypes.WinTyp = 2 Then txtComment.Enabled = False
End Sub


Private Sub lvGlobalUV_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvGlobalUV.SelectedIndexChanged
    btnNew.Text = "Edit"
End Sub
Private Sub txtName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.GotFocus
    'hilite all the text (easier to delete if my wanna)
    With txtName
        .SelectionStart = 0
        .SelectionLength = .Text.Length
    End With
End Sub
Private Sub txtName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.LostFocus
    ' Labels are compared and shown in upper case.
    txtName.Text = txtName.Text.ToUpper      'display all labels as upper case
End Sub
Private Sub txtValue_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue.GotFocus
    'hilite all the text (easier to delete if my wanna)
    With txtValue
        .SelectionStart = 0
        .SelectionLength = .Text.Length
    End With
End Sub
Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
    Dim y As Boolean
    Dim x As Integer
    With txtName
        ' Looks the name up with DummyUV in place of a user list, so a Table above zero means the
        ' name already exists elsewhere and is shown in red.
        x = StartUpModule.wFindLabel(.Text.ToUpper, True, StartUpModule.DummyUV, StartUpModule.ANSI_Win(StartUpModule.iActiveCom).Device, StartUpModule.iActiveDoc).Table
        If x > 0 Then   'zero is NOT a user variable
            y = True
        Else
            ' A name that bTestLabel rejects is also shown in red.
            y = Not StartUpModule.bTestLabel(.Text.ToUpper)
        End If
        If y Then
            .ForeColor = System.Drawing.Color.Red
        Else
            .ForeColor = System.Drawing.Color.Black
        End If
    End With
End Sub
Private Sub txtValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
    With txtValue
        ' Red only warns about the value; btnNew stores it unchecked.
        If IsNumeric(.Text) Then
            .ForeColor = System.Drawing.Color.Black
        Else
            .ForeColor = System.Drawing.Color.Red
        End If
    End With
End Sub
Private Sub txtComment_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComment.GotFocus
    'hilite all the text (easier to delete if my wanna)
    With txtComment
        .SelectionStart = 0
        .SelectionLength = .Text.Length
    End With
End Sub
Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
    Dim sTest As StartUpModule.FNDLBL
    For i As Integer = 1 To iLabelCT
        sTest = StartUpModule.wFindLabel(LclUV(i).UV_Name.ToUpper, False, StartUpModule.CTLe(StartUpModule.iActiveDoc).GlobalUV, StartUpModule.Doc_Win(StartUpModule.iActiveDoc).Device, StartUpModule.iActiveDoc)
        ' A label missing from the document is appended, growing iGlobalUV_Ct and GlobalUV
        ' together.
        If sTest.Table = 0 Then     'label not found so create it
            With StartUpModule.CTLe(StartUpModule.iActiveDoc)
                .iGlobalUV_Ct += 1
                ReDim Preserve .GlobalUV(.iGlobalUV_Ct)
                .GlobalUV(.iGlobalUV_Ct) = New StartUpModule.USER_VAR
                StartUpModule.Fill_UV1_with_UV2(.GlobalUV(.iGlobalUV_Ct), LclUV(i))
            End With
        Else
            StartUpModule.Fill_UV1_with_UV2(StartUpModule.CTLe(StartUpModule.iActiveDoc).GlobalUV(i), LclUV(i))
        End If
    Next
    If Not IsNothing(LclUV) Then
        For i As Integer = 1 To iLabelCT
            ' With the checkbox ticked, only marked indices send a command; otherwise every label
            ' is sent.
            If (ckbSetChangesOnly.Checked And Not iChanges(i) = 0) Or Not ckbSetChangesOnly.Checked Then
                Dim sCmd As String = "VA " & LclUV(i).UV_Name
                ' Builds a command such as "VA SPEED = 10", and leaves off " = ..." when the value
                ' is empty.
                If LclUV(i).UV_Value.ToString.Length > 0 Then sCmd = sCmd & " = " & LclUV(i).UV_Value.ToString

                StartUpModule.MakeLoad_Cmd(sCmd, LclUV(i).UV_Comment, True, False)
            End If
            ' The marks are cleared for every index, whether or not a command was sent.
            iChanges(i) = 0       'dim changes cells to none (reset changes after calling)
        Next
    End If
    ' Disposing closes the dialog, so its local copies are dropped.
    Me.Dispose()
End Sub

Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    ' Closes without writing anything back, so edits to LclUV are discarded.
    Me.Dispose()
End Sub

End Class
