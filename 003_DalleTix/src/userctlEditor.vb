''' <summary>
''' The program editor inside each frmEdit window (CTLe(i)): the text box, its view settings, the
''' program's variables and labels, and the simulator's per-program state.
''' </summary>
Public Class userctlEditor
    Inherits UserControl

    Friend WithEvents rtbEditor As New RichTextBoxEx
    Friend DOCView As EDITOR_WINDOW
    Friend iIndentLevel As Integer

    'Program variables and labels
    Friend GlobalUV(0), LocalUV(0), ProgUV(0) As USER_VAR
    Friend iGlobalUV_Ct, iLocalUV_Ct, iProgUV_Ct As Integer

    'Simulator state: a program not run is stopped; BP(i) is the breakpoint of line i + 1
    Friend bPgmRunning, bPgmStepping, bPgmHeld, bPgmPaused As Boolean, bPgmStopped As Boolean = True
    Friend iPgmCurLine, iHighlightedLine, iStackPtr, iErCt As Integer
    Friend iStackMax As Integer = 32
    Friend iStack(32) As Integer
    Friend Hold(32) As String
    Friend BP(0) As BRKPT
    Friend ErLog(0) As ERROR_LOG
    Friend DVFs(0) As MCode_VAR
    Private iVFsDevice As Integer = -1      'drive type DVFs holds (SetDeviceSettings)
    'I/O type names by type code (IS, OS, S1-S12): inputs below 16, outputs from 16
    Friend TYPs() As String = ("USER INPUT,HOME,LIMIT PLUS,LIMIT MINUS,GO,STOP,PAUSE,JOG PLUS,JOG MINUS,ANALOG V,ANALOG mA,RESET,,,,," & _
                               "USER OUTPUT,MOVING,ERROR,STALL,VCHG,LR,,MVGPOS,ASACTV,MUACTV,,,,,,,").Split(","c)
    Friend WithEvents toggleBP As New ToolStripMenuItem("Toggle Breakpoint") With {.Name = "toggleBP", .Enabled = False}
    Friend WithEvents clearBPs As New ToolStripMenuItem("Clear Breakpoints") With {.Name = "clearBPs", .Enabled = False}
    Friend WithEvents addwatch As New ToolStripMenuItem("Add Watch") With {.Name = "addwatch", .Enabled = False}

    Public Sub New()
        Set_View(DOCView, EditorView)
        rtbEditor.Dock = DockStyle.Fill
        rtbEditor.DetectUrls = False
        rtbEditor.WordWrap = False
        rtbEditor.AcceptsTab = True
        rtbEditor.Font = New Font(DOCView.Font.Font, DOCView.Font.Size, FontStyle.Regular)
        rtbEditor.ForeColor = DOCView.FColor
        rtbEditor.BackColor = DOCView.BColor
        rtbEditor.ContextMenuStrip = frmDalleTix.mnuGeneral
        Controls.Add(rtbEditor)
    End Sub

    'Document index of the window this editor sits in
    Private Function iDoc() As Integer
        If TypeOf Parent Is frmEdit Then Return CType(Parent, frmEdit).iDocCt
        Return 0
    End Function

    'Tracks unsaved changes in Doc_Win().Changed and the " *" mark of the window title
    Private Sub rtbEditor_ModifiedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rtbEditor.ModifiedChanged
        Dim i As Integer = iDoc()
        If i = 0 OrElse i > iDoc_Ct Then Exit Sub
        Doc_Win(i).Changed = rtbEditor.Modified
        Dim strT As String = Parent.Text
        If strT.EndsWith(" *") = rtbEditor.Modified Then Exit Sub
        If strT.EndsWith(" *") Then strT = strT.Substring(0, strT.Length - 2)
        Parent.Text = strT & If(rtbEditor.Modified, " *", "")
        With CType(Parent, Form)
            .ShowIcon = Not .ShowIcon : .ShowIcon = Not .ShowIcon     'repaints the caption on Mono
        End With
    End Sub

    'Any text change marks the program changed (Mono leaves Modified unset on typing); loading and
    'saving reset Modified afterwards
    Private Sub rtbEditor_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rtbEditor.TextChanged
        rtbEditor.Modified = True
        rtbEditor_ModifiedChanged(sender, e)
    End Sub

    'Fills the variable table DVFs with the defaults of the document's drive type: always when bReset,
    'else only when it was filled for another drive type (or not yet)
    Friend Sub SetDeviceSettings(ByVal bReset As Boolean)
        Dim iDev As Integer = Doc_Win(iDoc()).Device
        If Not bReset And iDev = iVFsDevice Then Exit Sub
        FillVFs(DVFs, strDrvWords(iDev))
        iVFsDevice = iDev
    End Sub

    'Finds a name (any case) in this program: Table 1 GlobalUV, 2 LocalUV, 3 ProgUV (labels), 4 DVFs
    '(the drive's words); TblLoc is its index there. Table 0: not found.
    Friend Function flFindLabel(ByVal strName As String) As FNDLBL
        SetDeviceSettings(False)
        Dim F As New FNDLBL
        For F.Table = 1 To 4
            F.TblLoc = If(F.Table = 4, iFindVF(DVFs, strName), iFindUV({GlobalUV, LocalUV, ProgUV}(F.Table - 1), strName))
            If F.TblLoc > 0 Then Return F
        Next
        Return New FNDLBL
    End Function

    'Editor preferences dialog (font, indent, tabs, colours)
    Friend Sub Get_Set_Editor_Settings()
        Using dlg As New frmEditorSettings(DOCView)
            If dlg.ShowDialog(frmDalleTix) <> DialogResult.OK Then Exit Sub
            EditorView = dlg.View       'the view of new windows, kept in the settings file
            Dim iType As Integer = ActiveWindow.Type
            ActiveWindow.Type = WinType.Document    'MakeLoad_Cmd re-enters the lines into the editors, even from a terminal
            frmDalleTix.ApplyNewDocSettings(dlg.View, eFIRMWARE_TYPE.UNDEFINED)
            ActiveWindow.Type = iType
        End Using
    End Sub

    Friend Sub PasteClipboard()
        If Clipboard.ContainsText Then rtbEditor.SelectedText = Clipboard.GetText
    End Sub

    'Opens frmFind to find ("find") or replace ("replace") in this program
    Friend Sub Find_Replace(ByVal strMode As String)
        bReplace = (strMode = "replace")
        If rtbEditor.SelectionLength > 0 Then strNewFind = rtbEditor.SelectedText
        If Application.OpenForms("frmFind") IsNot Nothing Then frmFind.Close()  'so it starts again in this mode
        frmFind.Show(frmDalleTix)       'modeless and on top, as frmFind moves the focus to the match
    End Sub

    Friend Sub Find_Next()
        If frmFind.strLastFind.Length = 0 Then
            Find_Replace("find")
        ElseIf rtbEditor.Find(frmFind.strLastFind, rtbEditor.SelectionStart + rtbEditor.SelectionLength, frmFind.Pattern) >= 0 Then
            rtbEditor.ScrollToCaret()
        ElseIf MDMsgBox("At end of program, continue from begining?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Find Results", False, "") = MsgBoxResult.Yes Then
            If rtbEditor.Find(frmFind.strLastFind, 0, frmFind.Pattern) >= 0 Then rtbEditor.ScrollToCaret()
        End If
    End Sub

    'Reads (bRead) or sets the value a name has at this point of the program: a drive variable of
    'DVFs (VAL; VAL2 and VAL3 too when given), a user variable, or a label (its line, read only).
    'bFlag is not used. An unknown name gives "Error".
    Friend Function strReadSet_Var(ByVal bRead As Boolean, ByVal strVar As String, Optional ByVal strVal As String = "", _
                                   Optional ByVal bFlag As Boolean = True, Optional ByVal strVal2 As String = "", _
                                   Optional ByVal strVal3 As String = "") As String
        Dim F As FNDLBL = flFindLabel(strVar)
        Select Case F.Table
            Case 1, 2
                Dim UV() As USER_VAR = If(F.Table = 1, GlobalUV, LocalUV)
                If Not bRead Then UV(F.TblLoc).UV_Value = strVal
                Return UV(F.TblLoc).UV_Value
            Case 3
                Return ProgUV(F.TblLoc).UV_Value
            Case 4
                If Not bRead Then
                    DVFs(F.TblLoc).VAL = strVal
                    If Not String.IsNullOrEmpty(strVal2) Then DVFs(F.TblLoc).VAL2 = strVal2
                    If Not String.IsNullOrEmpty(strVal3) Then DVFs(F.TblLoc).VAL3 = strVal3
                End If
                Return DVFs(F.TblLoc).VAL
        End Select
        Return "Error"
    End Function

    'The whole entry of a drive variable (the empty entry DVFs(0) when unknown)
    Friend Function mcRead_MCodeVar(ByVal strVar As String) As MCode_VAR
        SetDeviceSettings(False)
        Return DVFs(iFindVF(DVFs, strVar))
    End Function

    'The error of the document's drive named strName (or numbered strCode; "0" is no error). Any
    'other than "0" becomes the program's error ER, with the error flag EF set.
    Friend Function ecReadSet_Error(ByVal strName As String, Optional ByVal strCode As String = "") As ErrCode
        Dim ECs() As ErrCode = {IECs, IAECs, PECs, LMECs, AECs, MECs, MMECs, LECs}(Doc_Win(iDoc()).Device - 1)
        Dim EC As ErrCode = ECs.FirstOrDefault(Function(E) If(strName.Length > 0, String.Compare(E.Name, strName, True) = 0, E.Code = strCode.Trim))
        If EC.Code Is Nothing Then EC = New ErrCode With {.Code = Val(strCode).ToString, .Name = strName, .Description = "Unknown error"}
        If EC.Code <> "0" Then strReadSet_Var(False, "er", EC.Code) : strReadSet_Var(False, "ef", "1")
        Return EC
    End Function

    'Marks (bOn) or unmarks program line iLine (1-based) as the line the simulator runs next; the
    'caret is left at the line's start
    Friend Sub Highlight_Line(ByVal iLine As Integer, ByVal bOn As Boolean)
        If bOn And iHighlightedLine > 0 And iHighlightedLine <> iLine Then Highlight_Line(iHighlightedLine, False)
        If bOn Then
            iHighlightedLine = iLine
        ElseIf iLine = iHighlightedLine Then
            iHighlightedLine = 0
        End If
        Colour_Line(iLine - 1)
    End Sub

    'Marks line i (0-based) as the simulator's next line (yellow, bold), as a breakpoint (red,
    'underlined), or not; Mono's text box draws no background colours, only the styles
    Private Sub Colour_Line(ByVal i As Integer)
        If i < 0 OrElse i >= rtbEditor.Lines.Length Then Exit Sub
        Dim iStart As Integer = rtbEditor.GetFirstCharIndexFromLine(i)
        Dim bBP As Boolean = i <= UBound(BP) AndAlso BP(i) IsNot Nothing AndAlso BP(i).State = BPSTATE.BP_ACTIVE
        rtbEditor.Select(iStart, rtbEditor.Lines(i).Length)
        rtbEditor.SelectionBackColor = If(i + 1 = iHighlightedLine, Color.Yellow, If(bBP, Color.LightCoral, DOCView.BColor))
        rtbEditor.SelectionFont = New Font(rtbEditor.Font, If(i + 1 = iHighlightedLine, FontStyle.Bold, FontStyle.Regular) Or If(bBP, FontStyle.Underline, FontStyle.Regular))
        rtbEditor.Select(iStart, 0)
    End Sub

    'Takes the breakpoints' marks off as the simulator closes; they are kept, inactive, until it opens
    'again
    Friend Sub Clear_BrkPts()
        For i As Integer = 0 To UBound(BP)
            If BP(i) IsNot Nothing AndAlso BP(i).State = BPSTATE.BP_ACTIVE Then BP(i).State = BPSTATE.BP_INACTIVE : Colour_Line(i)
        Next
    End Sub

    'Shows breakpoint i (of line i + 1); as the simulator opens (bLdUnld_BPs) a kept one is active again
    Friend Sub Display_BP(ByVal i As Integer)
        If bLdUnld_BPs Then BP(i).State = BPSTATE.BP_ACTIVE
        Colour_Line(i)
    End Sub

    'Shows the caret's line and column in the main window's status bar
    Friend Sub DisplayCurLineCol() Handles rtbEditor.SelectionChanged
        Dim iLine As Integer = rtbEditor.GetLineFromCharIndex(rtbEditor.SelectionStart)
        frmDalleTix.sblLine_Column.Text = "Line: " & (iLine + 1) & "  Col: " & (rtbEditor.SelectionStart - rtbEditor.GetFirstCharIndexFromLine(iLine) + 1)
    End Sub

    'The labels follow the text as it is typed or edited: once a change is complete, ProgUV holds each
    'LB line's label (upper case), its line number and its comment
    Private bLabelsPending As Boolean
    Private Sub rtbEditor_LabelsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rtbEditor.TextChanged
        If bLabelsPending Or Not IsHandleCreated Then Exit Sub
        bLabelsPending = True
        BeginInvoke(New MethodInvoker(AddressOf Fill_ProgUV))
    End Sub

    Private Sub Fill_ProgUV()
        bLabelsPending = False
        ReDim ProgUV(0) : iProgUV_Ct = 0
        Dim strLines() As String = rtbEditor.Lines
        For i As Integer = 0 To UBound(strLines)
            Dim M As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(strLines(i), "^\s*LB\s+(\w+)\s*(?:'\s*(.*?))?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Not M.Success Then Continue For
            iProgUV_Ct += 1
            ReDim Preserve ProgUV(iProgUV_Ct)
            ProgUV(iProgUV_Ct) = New USER_VAR(M.Groups(1).Value.ToUpper, (i + 1).ToString, M.Groups(2).Value)
        Next
    End Sub

    'Sets or clears a breakpoint on the caret's line
    Friend Sub ToggleBrkPt()
        Dim iSel As Integer = rtbEditor.SelectionStart
        Dim i As Integer = rtbEditor.GetLineFromCharIndex(iSel)
        If i > UBound(BP) Then ReDim Preserve BP(i)
        If BP(i) Is Nothing Then BP(i) = New BRKPT
        BP(i).State = If(BP(i).State = BPSTATE.BP_ACTIVE, BPSTATE.BP_NONE, BPSTATE.BP_ACTIVE)
        Display_BP(i)
        rtbEditor.Select(iSel, 0)
    End Sub

    Private Sub toggleBP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toggleBP.Click
        ToggleBrkPt()
    End Sub

    Private Sub clearBPs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles clearBPs.Click
        Clear_BrkPts()
        ReDim BP(0)
    End Sub

    Private Sub addwatch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles addwatch.Click
        frmSimulator.AddToWatchArray(rtbEditor.SelectedText)
    End Sub

    'The simulator's items of this editor join the shared context menu as it opens
    Private Sub rtbEditor_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles rtbEditor.MouseDown
        If e.Button <> MouseButtons.Right Then Exit Sub
        For Each Item As ToolStripItem In {toggleBP, clearBPs, addwatch}
            frmDalleTix.mnuGeneral.Items.RemoveByKey(Item.Name)
            frmDalleTix.mnuGeneral.Items.Add(Item)
        Next
    End Sub
End Class
