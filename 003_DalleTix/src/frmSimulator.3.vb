' Runs the simulator window for the active document's editor: it loads a comma-separated lookup
' table, places and prepares the form beside that editor, steps the highlighted program line,
' evaluates expression text into numbers and keeps a stack of program lines. Evaluation flows from
' rsltGetValue, which pulls fields one at a time through rsltFdNxtNumVarSym and folds each operand
' into a running total with strProcessSym. Working state lives on CTLe(iSimActDoc), so iSimActDoc
' has to be set, as the Load handler does, before the other members run. The flags bSimLdg and
' bLoadingPgmLbl mute the combo box handlers while the form or the program list is being filled.
Partial Public Class frmSimulator
    Inherits System.Windows.Forms.Form

#Region "Data Table Handling"

    ''' <summary>
    ''' Reads strFileName as comma-separated rows of three unquoted fields into MP, TP and TS,
    ''' adding one element per row. It then pads with zeroed rows until indices 0 to 1001 exist, so
    ''' a lookup by any row index below 1002 finds an entry even when the file is short. It returns
    ''' the element count: a 40-row file gives 1002, and a 1500-row file gives 1500 with no padding.
    ''' A missing file returns 0 and leaves TblVals as passed.
    ''' </summary>
    Private Function iFill_TBL(ByVal strFileName As String, ByRef TblVals() As TABLE) As Integer

        Dim strFields() As String
        Dim iReturn As Integer = 0
        Dim iRows As Integer = 0

        iReturn = 0
        iRows = 0

        If My.Computer.FileSystem.FileExists(strFileName) = True Then
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(strFileName)
                MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                MyReader.Delimiters = New String() {","}
                MyReader.HasFieldsEnclosedInQuotes = False
                While Not MyReader.EndOfData
                    ReDim Preserve TblVals(iRows)
                    TblVals(iRows) = New TABLE
                    strFields = MyReader.ReadFields

                    ' The first three fields are converted with CInt, CInt and CSng, and any extra
                    ' fields are ignored. A row with fewer than three fields or with non-numeric
                    ' text raises an exception that is not caught in this function.
                    TblVals(iRows).MP = CInt(strFields(0))
                    TblVals(iRows).TP = CInt(strFields(1))
                    TblVals(iRows).TS = CSng(strFields(2))
                    iRows += 1
                End While

                While iRows < 1002
                    ReDim Preserve TblVals(iRows)
                    TblVals(iRows) = New TABLE
                    TblVals(iRows).MP = 0
                    TblVals(iRows).TP = 0
                    TblVals(iRows).TS = 0
                    iRows += 1
                End While
            End Using
        End If

        iReturn = iRows

        iFill_TBL = iReturn

    End Function

#End Region

    Private Sub frmSimulator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iPtr As Integer

        ' A new simulation session is flagged only when the active document differs from the one
        ' the simulator last served. The simulator is then bound to that document, and every later
        ' call works through iSimActDoc.
        If iSimActDoc <> iActiveDoc Then
            bNewSim = True
            iSimActDoc = iActiveDoc
        Else
            bNewSim = False
        End If

        '### These lines put the Simulator beside the EDITOR of the active doc ###
        With NE(iSimActDoc)
            ' The form goes to the right of the editor unless that would pass lVALNOTRATerm_Width.
            ' In that case it goes to the left when there is room, and otherwise to the right
            ' anyway. Example: with the editor at Left 600 and Right 800, a form Width of 300 and
            ' a limit of 1000, 800+300 exceeds 1000 and 600-300 = 300 > 0, so Left becomes 300.
            If (.Right + Width) > lVALNOTRATerm_Width Then
                If CInt(.Left - Width) > 0 Then
                    Left = CInt(.Left - Width)
                Else
                    Left = CInt(.Right)
                End If
            Else
                Left = CInt(.Right)
            End If
            Top = CInt(.Top)
        End With

        MdiParent = frmDalleTix

        tscboSelectProgram.Enabled = False

        Fill_Program_Labels()

        ' The graph handler acts only when bLoaded is True and bSimLdg is False; this method
        ' clears bSimLdg only after Show, at its very end.
        cboGraphType.SelectedIndex = 0

        tsbtnSimulator.Checked = True

        If bBottler = True Then
            ' When bBottler is set, the bottle table is loaded from the application folder into
            ' TBL, which rsltGetValue reads through the "tb" variable.
            iFill_TBL(strApp_Dir & "\BottleTable.txt", TBL)
        End If

        '### Now set up other menu items ###
        With CTLe(iSimActDoc)
            .SetDeviceSettings(True)
            .toggleBP.Enabled = True
            .clearBPs.Enabled = True
            .addwatch.Enabled = True

            ' Shows again every stored breakpoint whose State is above zero, skipping a BP array
            ' or entries that are Nothing. bLdUnld_BPs is True only for the duration of each
            ' Display_BP call.
            If Not IsNothing(.BP) Then
                If .BP.Length > 0 Then
                    For iPtr = 0 To UBound(.BP)
                        If Not IsNothing(.BP(iPtr)) Then
                            If .BP(iPtr).State > 0 Then
                                bLdUnld_BPs = True
                                .Display_BP(iPtr)
                                bLdUnld_BPs = False
                            End If
                        End If
                    Next
                End If
            End If

        End With

        txtPosition.Text = "0"
        txtVelocity.Text = "0"
        Me.Text = "VALNOTRA Simulator - " & NE(iSimActDoc).Text

        ' Show runs before bSimLdg is cleared, so events raised while the form appears still see
        ' the loading flag set.
        Show()
        bSimLdg = False
    End Sub

    ''' <summary>
    ''' Moves the execution highlight one line down, first removing the previous highlight. If the
    ''' new line exists, it is highlighted and kept in view. If it passes UBound of Lines (the line
    ''' count minus one), the run ends: the stepping and running flags drop, the current line resets
    ''' to 0 and Run is enabled again.
    ''' </summary>
    Private Sub HighlightNextLine()

        Dim iLastLine As Integer
        Dim iFirstLine As Integer
        Dim p As Point


        With CTLe(iSimActDoc)
            If .iHighlightedLine > 0 Then
                .Highlight_Line(.iHighlightedLine, False)
            End If
            .iPgmCurLine += 1
            If .iPgmCurLine <= UBound(.rtbEditor.Lines) Then
                .Highlight_Line(.iPgmCurLine, True)
                p.X = 0
                p.Y = 0
                iFirstLine = .rtbEditor.GetLineFromCharIndex(.rtbEditor.GetCharIndexFromPosition(p))
                p.Y = .rtbEditor.Height - 15
                iLastLine = .rtbEditor.GetLineFromCharIndex(.rtbEditor.GetCharIndexFromPosition(p))
                If (iFirstLine > (.iPgmCurLine - 1)) Or .iPgmCurLine > iLastLine Then
                    .rtbEditor.ScrollToCaret()
                End If

                .DisplayCurLineCol()
            Else
                If .iHighlightedLine > 0 Then .Highlight_Line(.iHighlightedLine, False)
                .bPgmStepping = False
                .bPgmRunning = False
                .iPgmCurLine = 0
                tsbtnRun.Enabled = True
            End If
        End With

    End Sub

    ''' <summary>
    ''' Acts only after loading, outside the load phase, and while the program is stopped. Index 0
    ''' shows the position and velocity boxes without the graph panel. A higher index also shows the
    ''' graph panel and clear-graph controls, and hides the rates button and its separator. Either
    ''' way, the result window is set up again using the simulator button's checked state.
    ''' </summary>
    Private Sub cboGraphType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGraphType.SelectedIndexChanged
        If bLoaded = True And bSimLdg = False Then
            If CTLe(iSimActDoc).bPgmStopped Then
                If cboGraphType.SelectedIndex > 0 Then
                    lblClrGrph.Visible = True
                    ckbClrGrph.Visible = True
                    lblPosition.Visible = True
                    lblVelocity.Visible = True
                    txtPosition.Visible = True
                    txtVelocity.Visible = True
                    pnlGraph.Visible = True
                    tsSep.Visible = False
                    tsbtnRates.Visible = False
                Else
                    lblClrGrph.Visible = False
                    ckbClrGrph.Visible = False
                    lblPosition.Visible = True
                    lblVelocity.Visible = True
                    txtPosition.Visible = True
                    txtVelocity.Visible = True
                    pnlGraph.Visible = False
                End If
                If bSimLdg = False Then
                    Init_Result_Window(tsbtnSimulator.Checked)
                End If

            End If
        End If
    End Sub

    Private Sub SelectProgram()

        With CTLe(iSimActDoc)
            '### Remove old highlighted line ###
            If .iHighlightedLine <> 0 Then
                .Highlight_Line(.iHighlightedLine, False)
            End If

            '### GET The Starting Line ###
            If tscboSelectProgram.SelectedIndex > 0 Then
                .iPgmCurLine = .ProgUV(tscboSelectProgram.SelectedIndex).UV_Value
            Else
                .iPgmCurLine = 1
            End If


            .Highlight_Line(.iPgmCurLine, True)
            .rtbEditor.ScrollToCaret()
        End With

    End Sub

    ''' <summary>
    ''' Ignored while bLoadingPgmLbl is set, so filling the list does not move the highlight.
    ''' Picking an entry above 0 selects that program and enables the graph type and watch list.
    ''' Index 0 removes the highlight and sets the current line to 0. The editor scrolls to the
    ''' caret in both cases.
    ''' </summary>
    Private Sub tscboSelectProgram_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscboSelectProgram.SelectedIndexChanged
        If Not bLoadingPgmLbl Then
            If tscboSelectProgram.SelectedIndex > 0 Then
                SelectProgram()
                cboGraphType.Enabled = True
                lvWatchList.Enabled = True
            Else
                With CTLe(iSimActDoc)
                    '### Remove old highlighted line ###
                    If .iHighlightedLine <> 0 Then
                        .Highlight_Line(.iHighlightedLine, False)
                    End If
                    .iPgmCurLine = 0
                End With

            End If
            CTLe(iSimActDoc).rtbEditor.ScrollToCaret()
        End If
    End Sub

#Region "Simulate Equations"
    ''' <summary>
    ''' Scans strCmd from iPtr with fdFindNextField and returns the first field whose type is NUM,
    ''' VAR, OP or 7, with NewPtr set just past it. Fields of any other type are skipped by adding
    ''' their length. Fault starts True and stays True if the scan runs past the end of strCmd, in
    ''' which case NewPtr lies beyond the end.
    ''' </summary>
    Private Function rsltFdNxtNumVarSym(ByVal strCmd As String, ByVal iPtr As Integer) As RESULT

        Dim bVar As Boolean

        bVar = False
        rsltFdNxtNumVarSym.Fault = True

        Do
            rsltFdNxtNumVarSym.Field = fdFindNextField(strCmd, iPtr)
            If rsltFdNxtNumVarSym.Field.Type = NUM Or rsltFdNxtNumVarSym.Field.Type = VAR Or rsltFdNxtNumVarSym.Field.Type = OP Then
                rsltFdNxtNumVarSym.Fault = False
                rsltFdNxtNumVarSym.NewPtr = iPtr + rsltFdNxtNumVarSym.Field.Len
                Exit Do
            ElseIf rsltFdNxtNumVarSym.Field.Type = 7 Then
                rsltFdNxtNumVarSym.Fault = False
                rsltFdNxtNumVarSym.NewPtr = iPtr + rsltFdNxtNumVarSym.Field.Len
                Exit Do
            Else
                rsltFdNxtNumVarSym.NewPtr = iPtr + rsltFdNxtNumVarSym.Field.Len
                iPtr = iPtr + rsltFdNxtNumVarSym.Field.Len
            End If
        Loop While iPtr <= strCmd.Length

    End Function

    ''' <summary>
    ''' Applies an optional function code to the operand dTmpVal, then folds it into the running
    ''' value dValue with the operator Sym and returns the result as text. An empty or unmatched Sym
    ''' leaves dValue unchanged, so the operand is dropped. Any exception in the arithmetic or
    ''' conversions is reported as "Result too large", and dValue as it stood is returned.
    ''' </summary>
    Private Function strProcessSym(ByVal dValue As Double, ByVal dTmpVal As Double, ByVal Sym As String, ByVal Func As String) As String

        Dim dPI As Double

        Try

            ' Function codes match case-insensitively: "ab", "lo", "l_" and "sq" give absolute
            ' value, natural log, base-10 log and square root, and unknown codes leave the operand
            ' as it is.
            If Func.Length > 0 Then
                Select Case Func.ToLower
                    Case "ab", "lo", "l_", "sq"
                        Select Case Func.ToLower
                            Case "ab" : dTmpVal = Math.Abs(dTmpVal)
                            Case "lo" : dTmpVal = Math.Log(dTmpVal)
                            Case "l_" : dTmpVal = Math.Log10(dTmpVal)
                            Case "sq" : dTmpVal = Math.Sqrt(dTmpVal)
                        End Select
                    Case "cs", "c_", "si", "s_", "tg", "t_"
                        ' PI is read from the document's settings rather than taken from Math.PI.
                        ' When the "ra" setting reads "0", forward functions convert their input
                        ' to radians and inverse ones convert their output back. Example: "si" of
                        ' 90 becomes Sin(90*PI/180) = 1, and "s_" of 1 gives Asin(1) = PI/2,
                        ' returned as 90.
                        dPI = CDbl(CTLe(iSimActDoc).strReadSet_Var(True, "PI", "", False, "", ""))
                        Select Case Func.ToLower
                            Case "cs", "si", "tg"
                                If CTLe(iSimActDoc).strReadSet_Var(True, "ra", "", False, "", "") = "0" Then dTmpVal *= dPI / 180D
                        End Select

                        Select Case Func.ToLower
                            Case "cs" : dTmpVal = Math.Cos(dTmpVal)
                            Case "c_" : dTmpVal = Math.Acos(dTmpVal)
                            Case "si" : dTmpVal = Math.Sin(dTmpVal)
                            Case "s_" : dTmpVal = Math.Asin(dTmpVal)
                            Case "tg" : dTmpVal = Math.Tan(dTmpVal)
                            Case "t_" : dTmpVal = Math.Atan(dTmpVal)
                        End Select

                        Select Case Func.ToLower
                            Case "c_", "s_", "t_"
                                If CTLe(iSimActDoc).strReadSet_Var(True, "ra", "", False, "", "") = "0" Then dTmpVal = dTmpVal * 180D / dPI
                        End Select

                    Case Else : dTmpVal = dTmpVal
                End Select
            End If


            Select Case Sym
                Case "+" : dValue = dValue + dTmpVal
                Case "-" : dValue = dValue - dTmpVal
                Case "*" : dValue = dValue * dTmpVal
                ' Division by zero is reported through Set_USER_Error and leaves dValue unchanged
                ' instead of raising.
                Case "/" : If dTmpVal <> 0 Then
                        dValue = dValue / dTmpVal
                    Else
                        Set_USER_Error("BAD_DATA", "Tried to divide by Zero", "")
                    End If
                ' Bitwise operators first round both sides to Long with CLng, so 6.7 & 3 becomes 7
                ' And 3, which is 3. "!" keeps the bits of dValue that are not set in dTmpVal, so
                ' 12 ! 4 gives 8.
                Case "%" : dValue = dValue Mod dTmpVal
                Case "&" : dValue = CLng(dValue) And CLng(dTmpVal)
                Case "|" : dValue = CLng(dValue) Or CLng(dTmpVal)
                Case "^" : dValue = CLng(dValue) Xor CLng(dTmpVal)
                Case "!" : dValue = Math.Abs(CDbl(CLng(dValue) And Not CLng(dTmpVal)))
                ' Comparisons give 1 or 0: CInt(True) is -1 in Visual Basic and Math.Abs turns it
                ' into 1, so 5 = 5 gives 1 and 5 < 3 gives 0.
                Case "<>" : dValue = Math.Abs(CInt(dValue <> dTmpVal))
                Case "=" : dValue = Math.Abs(CInt(dValue = dTmpVal))
                Case "<=" : dValue = Math.Abs(CInt(dValue <= dTmpVal))
                Case "<" : dValue = Math.Abs(CInt(dValue < dTmpVal))
                Case ">" : dValue = Math.Abs(CInt(dValue > dTmpVal))
                Case ">=" : dValue = Math.Abs(CInt(dValue >= dTmpVal))
            End Select
        Catch ex As Exception
            Set_USER_Error("BAD_DATA", "Result too large", "")
        End Try

        Return dValue.ToString

    End Function

    ''' <summary>
    ''' Evaluates expression text from iPtr left to right with no precedence. Starting from 0 and
    ''' "+", each operand is folded into dValue with the pending operator, so the fields 2, +, 3, *,
    ''' 4 give 20, not 14. Sym and Func are cleared after each fold. It returns the value as text, a
    ''' fault code, the position reached and whether a right side was seen.
    ''' </summary>
    Private Function rsltGetValue(ByVal strCmd As String, ByVal iPtr As Integer) As GETVAL

        Dim Fault As Integer = 0
        Dim dValue As Double = 0
        Dim dTmpVal As Double = 0
        Dim Cnt As Integer = 0
        Dim TBLValue As String = ""
        Dim VarValue As String = ""
        Dim Sym As String = "+"
        Dim Func As String = ""
        Dim bRightSide As Boolean = False
        Dim strVal As String = ""
        Dim bTB As Boolean = False
        Dim iTblPtr As Integer
        Dim iTblElement As Integer
        Dim iVarPtr As Integer
        Dim rslt As GETVAL = New GETVAL
        Dim fld As RESULT = New RESULT
        Dim fldCur As FIELD = New FIELD
        Dim lblFnd As FNDLBL

        With CTLe(iSimActDoc)

            ' NewPtr starts at the end of the text so the returned position is set even when iPtr
            ' already lies beyond it and the loop never runs.
            fld.NewPtr = strCmd.Length
            Do While iPtr <= strCmd.Length
                fld = rsltFdNxtNumVarSym(strCmd, iPtr)
                If Not fld.Fault Then
                    fldCur = fld.Field
                    Select Case fldCur.Type
                        ' Fields of type 0, 5, 7 or 10 end the expression, unless a table lookup
                        ' is still collecting its row and column.
                        Case 0, 5, 7, 10 : If bTB = False Then Exit Do
                        ' The first "=" only marks the right side and keeps the initial "+"; a
                        ' later "=" becomes the comparison operator. So "= 3 + 4" gives 7, while
                        ' "5 = 5" gives 1. Any other operator both becomes pending and marks the
                        ' right side.
                        Case OP : If fldCur.Field = "=" Then
                                If bRightSide Then
                                    Sym = fldCur.Field
                                Else
                                    bRightSide = True
                                End If
                            Else
                                Sym = fldCur.Field
                                bRightSide = True
                            End If

                        Case VAR
                            VarValue = fldCur.Field
                            bRightSide = True
                            If VarValue.Length > 0 Then
                                ' The Table reported by wFindLabel picks the source. Table 1 reads
                                ' GlobalUV and 2 reads LocalUV, both converted with CLng and with
                                ' empty text counted as 0. Table 4 reads DVFs and 3 reads ProgUV,
                                ' and anything else sets a fault code.
                                lblFnd = wFindLabel(VarValue, True, DummyUV, Doc_Win(iSimActDoc).Device, iSimActDoc)
                                If lblFnd.Table > 0 Then
                                    Select Case lblFnd.Table
                                        Case 1, 2
                                            If lblFnd.Table = 1 Then
                                                strVal = .GlobalUV(lblFnd.TblLoc).UV_Value
                                                If strVal = "" Then
                                                    dTmpVal = 0
                                                Else
                                                    dTmpVal = CLng(strVal)
                                                End If
                                            Else
                                                strVal = .LocalUV(lblFnd.TblLoc).UV_Value
                                                If strVal = "" Then
                                                    dTmpVal = 0
                                                Else
                                                    dTmpVal = CLng(strVal)
                                                End If
                                            End If
                                            ' While bTB is set, the next two operands are not
                                            ' combined: the first becomes the TBL row and the
                                            ' second picks the column (0 MP, 1 TP, 2 TS). Only
                                            ' that cell is folded into dValue, and then table mode
                                            ' ends. Example with bBottler set: "tb 5 2" adds
                                            ' TBL(5).TS.
                                            If bTB Then
                                                Select Case iTblElement
                                                    Case 0 : iTblPtr = CInt(dTmpVal)
                                                        iTblElement += 1
                                                    Case 1 : iVarPtr = CInt(dTmpVal)
                                                        Select Case iVarPtr
                                                            Case 0 : dTmpVal = CDec(TBL(iTblPtr).MP)
                                                            Case 1 : dTmpVal = CDec(TBL(iTblPtr).TP)
                                                            Case 2 : dTmpVal = CDec(TBL(iTblPtr).TS)
                                                        End Select
                                                        iTblElement = 0
                                                        bTB = False
                                                        dValue = strProcessSym(dValue, dTmpVal, Sym, Func)
                                                        Sym = ""
                                                        Func = ""
                                                        dTmpVal = 0
                                                End Select
                                            Else
                                                dValue = strProcessSym(dValue, dTmpVal, Sym, Func)
                                                Sym = ""
                                                Func = ""
                                                dTmpVal = 0
                                            End If

                                        Case 4
                                            ' Entries with IVF "i" set fault code 123 and add
                                            ' nothing. For entries with "m", "pi" replaces the
                                            ' whole running value with the PI setting. Other "m"
                                            ' codes are stored in Func and applied to the next
                                            ' operand, so "sq 16" folds in 4.
                                            If CTLe(iSimActDoc).DVFs(lblFnd.TblLoc).IVF = "i" Then
                                                Fault = 123
                                            ElseIf CTLe(iSimActDoc).DVFs(lblFnd.TblLoc).IVF = "m" Then
                                                If CTLe(iSimActDoc).DVFs(lblFnd.TblLoc).CODE.ToLower = "pi" Then
                                                    dValue = CDbl(CTLe(iSimActDoc).strReadSet_Var(True, "PI", "", False, "", ""))
                                                Else
                                                    Func = CTLe(iSimActDoc).DVFs(lblFnd.TblLoc).CODE
                                                End If

                                            Else
                                                ' With bBottler set, a "tb" seen outside table mode
                                                ' turns table mode on instead of giving a value.
                                                ' Other entries give the numeric prefix of their VAL
                                                ' text through Val.
                                                If bBottler And VarValue.ToLower = "tb" And bTB = False Then
                                                    bTB = True
                                                Else
                                                    dTmpVal = CDbl(Val(.DVFs(lblFnd.TblLoc).VAL))

                                                    If bTB Then
                                                        Select Case iTblElement
                                                            Case 0 : iTblPtr = CInt(dTmpVal)
                                                                iTblElement += 1
                                                            Case 1 : iVarPtr = CInt(dTmpVal)

                                                                Select Case iVarPtr
                                                                    Case 0 : dTmpVal = CDec(TBL(iTblPtr).MP)
                                                                    Case 1 : dTmpVal = CDec(TBL(iTblPtr).TP)
                                                                    Case 2 : dTmpVal = CDec(TBL(iTblPtr).TS)
                                                                End Select
                                                                iTblElement = 0
                                                                bTB = False
                                                                dValue = strProcessSym(dValue, dTmpVal, Sym, Func)
                                                                Sym = ""
                                                                Func = ""
                                                                dTmpVal = 0
                                                        End Select

                                                    Else
                                                        dValue = strProcessSym(dValue, dTmpVal, Sym, Func)
                                                        Sym = ""
                                                        Func = ""
                                                        dTmpVal = 0
                                                    End If
                                                End If

                                            End If

                                        ' A program entry replaces dValue with its UV_Value as a
                                        ' Long instead of combining it with the pending operator.
                                        Case 3 : dValue = CLng(.ProgUV(lblFnd.TblLoc).UV_Value)
                                        Case Else : Fault = &H4D2
                                    End Select
                                End If
                            End If
                        Case NUM
                            VarValue = fldCur.Field
                            bRightSide = True
                            If VarValue.Length > 0 Then
                                If bTB Then
                                    Select Case iTblElement
                                        Case 0 : iTblPtr = CInt(VarValue)
                                            iTblElement += 1
                                        Case 1 : iVarPtr = CInt(VarValue)
                                            Select Case iVarPtr
                                                Case 0 : dTmpVal = CDec(TBL(iTblPtr).MP)
                                                Case 1 : dTmpVal = CDec(TBL(iTblPtr).TP)
                                                Case 2 : dTmpVal = CDec(TBL(iTblPtr).TS)
                                            End Select
                                            iTblElement = 0
                                            bTB = False
                                            dValue = strProcessSym(dValue, dTmpVal, Sym, Func)
                                            Sym = ""
                                            Func = ""
                                            dTmpVal = 0
                                    End Select
                                Else
                                    ' Plain numbers are parsed with CDbl, which follows the
                                    ' current culture's number format.
                                    dTmpVal = CDbl(VarValue)
                                    dValue = strProcessSym(dValue, dTmpVal, Sym, Func)
                                    Sym = ""
                                    Func = ""
                                    dTmpVal = 0
                                End If
                            End If

                    End Select
                End If
                ' Moves past the field just handled. After a faulted scan, the position lies
                ' beyond the end, so the loop finishes.
                iPtr = fld.NewPtr
            Loop
        End With

        rslt.Fault = Fault
        rslt.NewPtr = fld.NewPtr
        ' The value is returned through CStr, so callers get text in the current culture's format.
        rslt.Value = CStr(dValue)
        rslt.RightSide = bRightSide

        rsltGetValue = rslt

    End Function

#End Region

    ''' <summary>
    ''' Manages the line stack on CTLe(iSimActDoc). bClear empties it and gives iStack and Hold
    ''' indices 0 to iStackMax. Otherwise a push stores the current program line and returns 0, and
    ''' a pop returns the last pushed line, or 0 when the stack is empty. Checked pushes stop once
    ''' iStackPtr reaches iStackMax: with iStackMax 10, ten pushes succeed and the eleventh reports
    ''' STACK_FULL and returns 65535. bErrPush skips that check.
    ''' </summary>
    Friend Function iPushPopStack(ByVal bPush As Boolean, Optional ByVal bClear As Boolean = False, Optional ByVal bErrPush As Boolean = False) As Integer

        Dim iReturn As Integer

        iReturn = 0
        With CTLe(iSimActDoc)
            If bClear Then
                .iStackPtr = 0
                ReDim .iStack(.iStackMax)
                ReDim .Hold(.iStackMax)
            ElseIf bPush Then
                If .iStackPtr > CInt(.iStackMax - 1) And Not bErrPush Then
                    Set_USER_Error("STACK_FULL", "Tried to OverFlow Program STACK", "")
                    iReturn = 65535
                Else
                    .iStack(.iStackPtr) = .iPgmCurLine
                    .iStackPtr += 1
                End If
            Else
                If .iStackPtr > 0 Then
                    .iStackPtr -= 1
                    iReturn = .iStack(.iStackPtr)
                Else
                    iReturn = 0
                End If
            End If
        End With
        ' When the stack viewer is open, it is refreshed after every call, including clears and
        ' refused pushes.
        If bStackViewer Then Refresh_StackViewer()


        iPushPopStack = iReturn

    End Function

End Class
