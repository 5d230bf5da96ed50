' Interprets one line of a simulated controller program, held in strProgramLine, against the
' active document CTLe(iSimActDoc). The first field is resolved with wFindLabel and picks one of
' three paths: a command keyword whose operands are read in a loop, a settable name whose values
' are applied one operand at a time, or a user variable that takes the next value. fdFindNextField
' and rsltGetValue read operands and share one 1-based character pointer. Results go to the
' document's variable store, form controls, the print console and, when tsbtnMotor is checked, the
' connected device. Finally the next runnable line is highlighted and breakpoints are checked.
Partial Public Class frmSimulator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects strProgramLine to hold the line and iSimActDoc to select the document. When
    ''' bIgnoreRdOnly is False, assigning to a table-4 entry marked read-only raises VAR_RDONLY and
    ''' nothing else on the line runs. When it is True, that entry is handled as a settable flag.
    ''' The closing block runs on every call, even for an empty line, so each call also moves
    ''' execution on to the next line.
    ''' </summary>
    Private Sub Process_Program_Line(Optional ByVal bIgnoreRdOnly As Boolean = False)
        'Goes through program line, processing each "Field" found by fdFindNextField, then highlights the next program line to run
        'Input: bIgnoreRdOnly = True if checking for Motor Position (read-only) or motor velocity

        Dim iSrcLen As Integer
        Dim SrcStr As String

        ' Holds the current token. Its Len advances the pointer and its Type code steers the print
        ' parser below, where the code's own comments mark 6 as the start of a string, 7 as end of
        ' statement and 4 as a number.
        Dim fdFoundField As FIELD = New FIELD
        Dim iStartPos, iEndPos As Integer, iEntryCt As Integer
        Dim sTblVal As String

        Dim iLineLen As Integer
        Dim NxtLine As String
        Dim bFound, bFound1, bFound2, bFound3 As Boolean, bActiveFound As Boolean
        Dim iPtr, iData, iIndx, iIOP, iCurPtr, iUVIdx, iTemp As Integer
        Dim TempStr, sTemp, sMode, sDevice As String
        Dim bPrtPending, bOnOSSeen, bExiting, bNewFmt, bCompletedForm, bRScrolled As Boolean
        Dim iDInVal As Long, iDisplayVal As Integer
        Dim sFormat, sPF, TempVar, sPrtData, sBoolean, BasicCmd As String
        Dim fValue, fTemp As Double
        Dim AT_IN_VAR As USER_VAR
        Dim MCodeSpecs As FNDLBL = New FNDLBL
        Dim iOpVal As Integer
        ' PrgTblIndex keeps the row chosen by the first tb operand until the fourth operand writes
        ' that row. It is a local, so it lasts only for one call, and all four tb operands must be
        ' on the same line.
        Dim iTempMprt, iTempTprt As Integer, fTempDelay As Single, PrgTblIndex As ULong
        ' GetValResult carries each parsed operand: Value, Fault (non-zero ends every operand
        ' loop), NewPtr (where the next operand starts) and RightSide (checked before a settable
        ' name applies a value).
        Dim GetValResult As GETVAL
        ' Every local is reset on each call. sPrtData must start empty because the print branch
        ' only ever appends to it. bPrtPending starts False so that a CR/LF is printed unless a
        ' token asks otherwise.
        bExiting = False : bFound = False : bFound3 = False : bOnOSSeen = False
        BasicCmd = "" : TempVar = ""
        bCompletedForm = False : iDisplayVal = 0 : GetValResult = New GETVAL
        iDInVal = 0
        sTemp = "" : sPrtData = ""
        bFound2 = False : bPrtPending = False
        sMode = "" : sDevice = "" : sFormat = "" : TempStr = "" : sBoolean = "" : sPF = ""
        bNewFmt = False : NxtLine = ""

        ' InStr returns a 1-based position or 0, so a line feed anywhere in the line makes the
        ' test True.
        If InStr(1, strProgramLine, vbLf) Then  'If the string contains a Line Feed, set bCompletedForm to True
            bCompletedForm = True
        End If

        iData = 0
        ' An empty line skips all interpretation but still falls through to the closing block,
        ' which advances to the next line.
        If strProgramLine.Length > 0 Then 'Make Sure that you have a line to process
            iPtr = 1 'Point to the first character position in the Line
            ' fdFindNextField returns the token that starts at iPtr together with its length.
            ' Adding Len leaves iPtr on the first character after the keyword, and every later
            ' rsltGetValue call for this line starts from there.
            fdFoundField = fdFindNextField(strProgramLine, iPtr) 'Get the first Field
            iPtr = iPtr + fdFoundField.Len 'Update the Pointer to the next character
            With fdFoundField
                ' A name written with parentheses is indexed by a label. The text between the
                ' first '(' and the first ')' is looked up, and on success the name is rebuilt
                ' from the part before '(' plus the label's current value. For a field X(A), where
                ' A is a global user variable holding 3, iStartPos is 2, iEndPos is 4, sTblVal is
                ' A and the field becomes X3. Any text after ')' is dropped.
                iStartPos = InStr(.Field, "(")
                iEndPos = InStr(.Field, ")")
                If (iStartPos > 0) And (iEndPos > 0) And (iEndPos > iStartPos) Then
                    sTblVal = Mid(.Field, iStartPos + 1, iEndPos - (iStartPos + 1))
                    MCodeSpecs = wFindLabel(sTblVal, True, DummyUV, Doc_Win(iSimActDoc).Device, iSimActDoc)
                    ' When the label is unknown (Table 0), the field keeps its parentheses and the
                    ' whole text is looked up in the next step. Table 4 takes the value from the
                    ' DVFs entry's VAL, and tables 1 and 2 take it from the global and local
                    ' user-variable lists. Any other table number leaves only the text before '('.
                    If MCodeSpecs.Table <> 0 Then
                        .Field = Mid(.Field, 1, iStartPos - 1)
                        Select Case MCodeSpecs.Table
                            Case 4
                                .Field = .Field & CTLe(iSimActDoc).DVFs(MCodeSpecs.TblLoc).VAL
                            Case 1
                                .Field = .Field & CTLe(iSimActDoc).GlobalUV(MCodeSpecs.TblLoc).UV_Value
                            Case 2
                                .Field = .Field & CTLe(iSimActDoc).LocalUV(MCodeSpecs.TblLoc).UV_Value
                        End Select
                    End If
                End If
                ' The second lookup, on the possibly rebuilt name, decides the path. Table 4
                ' entries go to command or settable-name handling, and tables 1 and 2 go to plain
                ' user-variable assignment. An unknown name (Table 0) reaches the BAD_UVAR error
                ' at the end, and any other table number does nothing.
                MCodeSpecs = wFindLabel(fdFoundField.Field, True, DummyUV, Doc_Win(iSimActDoc).Device, iSimActDoc)
                If MCodeSpecs.Table <> 0 Then
                    If MCodeSpecs.Table = 4 Then
                        With CTLe(iSimActDoc).DVFs(MCodeSpecs.TblLoc)
                            ' iDisplayVal records the path: 1 for an entry whose IVF is i (a
                            ' command), and 2 for any other writable entry. A read-only entry
                            ' without bIgnoreRdOnly leaves it at 0, so the error is raised and the
                            ' If below skips the rest of the line.
                            If .IVF = "i" Then  'Is the "Line" the first line of user code to execute
                                iDisplayVal = 1
                            ElseIf (.RDWR = "r") And Not bIgnoreRdOnly Then
                                sTemp = "VAR_RDONLY" : Set_USER_Error(sTemp, "Variable or Flag is Read Only")
                            Else 'It is a user flag
                                iDisplayVal = 2
                            End If
                            If iDisplayVal > 0 Then
                                bRScrolled = False
                                iIndx = 0 : iIOP = 0
                                If .IVF = "i" Then  '******* Program or Path Command *****************
                                    ' Command names are compared in lower case, so every Case in
                                    ' the Select below is written in lower case.
                                    BasicCmd = fdFoundField.Field.ToLower
                                    ' va and pr read their own operands token by token, so no
                                    ' value is read in advance; forcing Fault to 0 only lets the
                                    ' loop start. Every other command reads its first operand
                                    ' here, and a Fault on that read skips the command entirely.
                                    If (BasicCmd = "va") Or (BasicCmd = "pr") Then
                                        GetValResult.Fault = 0
                                    Else
                                        GetValResult = rsltGetValue(strProgramLine, iPtr)
                                    End If
                                    If (GetValResult.Fault = 0) Then
                                        ' Each pass handles the operand counted by iIndx. A case
                                        ' either leaves with Exit Do once it has what it needs, or
                                        ' falls to the end of the Select, which counts the operand
                                        ' and reads the next one. The loop also ends when a read
                                        ' faults or the pointer passes the end of the line.
                                        Do
                                            Select Case BasicCmd
                                                ' br jumps and cl calls, with the first operand as
                                                ' the target line. With no second operand the jump
                                                ' is unconditional; otherwise it happens only when
                                                ' the second value is non-zero. For br 20, 0 the
                                                ' target 20 is kept in iLineLen, the condition reads
                                                ' 0 and iPgmCurLine is left alone. cl calls
                                                ' iPushPopStack(True, False) before changing
                                                ' iPgmCurLine, and rt later pops with
                                                ' iPushPopStack(False).
                                                Case "br", "cl"  '********************************************************************************************************************
                                                    With CTLe(iSimActDoc)
                                                        Select Case iIndx
                                                            Case 0
                                                                iEntryCt = .iPgmCurLine + 1
                                                                iLineLen = CInt(GetValResult.Value)
                                                                iPtr = GetValResult.NewPtr 'Go to the Next Entry
                                                                If iPtr > strProgramLine.Length Then
                                                                    If BasicCmd = "cl" Then iPushPopStack(True, False)
                                                                    .iPgmCurLine = iLineLen
                                                                Else
                                                                    GetValResult = rsltGetValue(strProgramLine, iPtr)
                                                                    bFound1 = (CInt(GetValResult.Value) <> 0) 'Test for Input Value
                                                                    If bFound1 Then  '*** Take the Branch ***
                                                                        If BasicCmd = "cl" Then iPushPopStack(True, False)
                                                                        .iPgmCurLine = iLineLen
                                                                    End If
                                                                End If
                                                                Exit Do
                                                            Case Else
                                                        End Select
                                                    End With
                                                ' cf, cp, l, ip, ps, rs, s, sc and ug are accepted
                                                ' but only end the operand loop. Their first
                                                ' operand, if any, was already read before the loop
                                                ' and is not used.
                                                Case "cf"
                                                    Exit Do
                                                Case "cp", "l"
                                                    Exit Do
                                                ' dc and ic start iDInVal at -1 or +1 and add the
                                                ' first operand's value, so a value of 5 gives 4 for
                                                ' dc and 6 for ic. The result is written to a name
                                                ' taken from the line text: up to three characters
                                                ' starting four characters after the first
                                                ' occurrence of the keyword. That name therefore
                                                ' depends on the exact layout of the line. When the
                                                ' motor is connected, the line is also sent to the
                                                ' device.
                                                Case "dc", "ic"    '************************************************************************************
                                                    If iIndx = 0 Then
                                                        If BasicCmd = "dc" Then
                                                            iDInVal = -1
                                                        Else
                                                            iDInVal = 1
                                                        End If
                                                        iDInVal = iDInVal + CLng(GetValResult.Value)
                                                        TempVar = Mid(strProgramLine, InStr(strProgramLine, BasicCmd) + 4, 3).Trim.ToLower
                                                        With CTLe(iSimActDoc)
                                                            sTemp = .strReadSet_Var(False, TempVar, iDInVal.ToString)
                                                        End With
                                                        If tsbtnMotor.Checked Then
                                                            Send_To_ActiveComm(strProgramLine) : Get_Response()
                                                        End If
                                                    End If
                                                    Exit Do
                                                ' e ends the run. It clears the highlight, sets the
                                                ' state flags to stopped, moves the current line to
                                                ' the editor's line count, stops both timers and
                                                ' returns the toolbar to its idle state. Because
                                                ' bPgmStopped is set, the closing block does not
                                                ' advance to another line.
                                                Case "e"   '****************************************************************************************************************
                                                    With CTLe(iSimActDoc)
                                                        If .iHighlightedLine > 0 Then .Highlight_Line(.iHighlightedLine, False) 'Turn off current Highlight
                                                        .bPgmStopped = True : .bPgmPaused = False : .bPgmStepping = False
                                                        .bPgmRunning = False : .bPgmHeld = False : .iPgmCurLine = .rtbEditor.Lines.Length
                                                        RunPgmTmr.Stop() : MotionTmr.Stop()
                                                    End With
                                                    tsbtnStop.Enabled = False : tsbtnPause.Enabled = False
                                                    tsbtnStepInto.Enabled = True : tsbtnRun.Enabled = True
                                                    SelectProgram()
                                                    Exit Do
                                                ' ex calls iPushPopStack(False, True), discarding
                                                ' its result, and then continues at the line given
                                                ' by the operand.
                                                Case "ex"
                                                    With CTLe(iSimActDoc)
                                                        iPushPopStack(False, True)
                                                        .iPgmCurLine = GetValResult.Value
                                                    End With
                                                    Exit Do
                                                Case "fd"   '******* Set the USER to Full Duplex *******
                                                    CTLe(iSimActDoc).SetDeviceSettings(True)
                                                    Exit Do
                                                ' h holds the program. bPgmHeld and the Hold entry
                                                ' for the current stack level let the stack viewer
                                                ' show what is being waited for, and both are
                                                ' cleared when the wait ends. Each wait loop calls
                                                ' Application.DoEvents, so the form's timers and
                                                ' controls keep running while this method has not
                                                ' returned.
                                                Case "h"   '********************************************************************************************************************
                                                    CTLe(iSimActDoc).bPgmHeld = True
                                                    ' A zero operand waits for motion to end: in modes
                                                    ' ma and mr until bMoving is False, otherwise until
                                                    ' variable mv reads 0. A non-zero operand is a
                                                    ' delay: MSecDelay is started with it, the Hold
                                                    ' entry is set to t, and the loop waits for
                                                    ' bMSecDone.
                                                    If CInt(GetValResult.Value) = 0 Then
                                                        CTLe(iSimActDoc).Hold(CTLe(iSimActDoc).iStackPtr) = CTLe(iSimActDoc).strReadSet_Var(True, "md").ToLower
                                                        sMode = CTLe(iSimActDoc).strReadSet_Var(True, "md").ToLower
                                                        If (sMode = "ma") Or (sMode = "mr") Then
                                                            Refresh_StackViewer()
                                                            While bMoving : Application.DoEvents() : End While
                                                        Else
                                                            Refresh_StackViewer()
                                                            While (CTLe(iSimActDoc).strReadSet_Var(True, "mv") <> "0") : Application.DoEvents() : End While
                                                        End If
                                                    Else
                                                        CTLe(iSimActDoc).Hold(CTLe(iSimActDoc).iStackPtr) = "t"
                                                        Refresh_StackViewer()
                                                        MSecDelay(CInt(GetValResult.Value))
                                                        While Not bMSecDone : Application.DoEvents() : End While
                                                    End If
                                                    CTLe(iSimActDoc).bPgmHeld = False
                                                    CTLe(iSimActDoc).Hold(CTLe(iSimActDoc).iStackPtr) = ""
                                                    Refresh_StackViewer()
                                                    Exit Do
                                                ' hi and hm pass the operand value and the keyword
                                                ' itself to Plot_Home.
                                                Case "hi", "hm"
                                                    iDInVal = GetValResult.Value
                                                    Plot_Home(iDInVal, BasicCmd)
                                                    Exit Do
                                                Case "ip"
                                                    Exit Do
                                                ' iv records which variable receives input, sets
                                                ' flag if to 1 and marks input as pending with an
                                                ' empty response. The name is cut from the line in
                                                ' the same way as for dc and ic. This case has no
                                                ' Exit Do, so the loop goes on reading operands from
                                                ' the rest of the line.
                                                Case "iv"
                                                    strInputVar = Mid(strProgramLine, InStr(strProgramLine, BasicCmd) + 4, 3).Trim.ToLower
                                                    sTemp = CTLe(iSimActDoc).strReadSet_Var(False, "if", "1")
                                                    strInputResponse = "" : bInputPending = True
                                                ' ma and mr take the target from the first operand.
                                                ' An optional second operand sets bActiveFound when
                                                ' it is non-zero, and it is only read when NewPtr
                                                ' lies before the last character of the line. Both
                                                ' values go to Plot_Move along with the keyword.
                                                Case "ma", "mr"
                                                    iDInVal = GetValResult.Value : bActiveFound = False : iPtr = GetValResult.NewPtr
                                                    If (iPtr < strProgramLine.Length) Then
                                                        GetValResult = rsltGetValue(strProgramLine, iPtr)
                                                        bActiveFound = (CInt(GetValResult.Value) <> 0)
                                                    End If
                                                    Plot_Move(iDInVal, BasicCmd, bActiveFound)
                                                    Exit Do
                                                ' oe accepts an operand from 1 to 11119 and stores
                                                ' it in variable oe. Anything else, including 0,
                                                ' raises ILLEGAL_ADDR.
                                                Case "oe"   '******************
                                                    iDInVal = GetValResult.Value
                                                    If (iDInVal > 0) And (iDInVal < 11120) Then
                                                        CTLe(iSimActDoc).strReadSet_Var(False, BasicCmd, iDInVal.ToString)
                                                    Else
                                                        Set_USER_Error("ILLEGAL_ADDR", "Illegal User Program Address")
                                                    End If
                                                    Exit Do
                                                ' pg with a positive operand clears bGlobal for this
                                                ' document; zero or a negative value sets it.
                                                Case "pg"
                                                    If CInt(GetValResult.Value) > 0 Then
                                                        bGlobal(iSimActDoc) = False
                                                    Else
                                                        bGlobal(iSimActDoc) = True
                                                    End If
                                                    Exit Do
                                                ' pr either forwards the whole line to the connected
                                                ' device or, when offline, builds the printed text
                                                ' in sPrtData token by token, starting after the
                                                ' keyword, and inserts it into the console.
                                                Case "pr"  '*******************************************
                                                    If tsbtnMotor.Checked Then
                                                        Send_To_ActiveComm(strProgramLine) : Get_Response()
                                                    Else
                                                        bPrtPending = False 'Initialize to False
                                                        ' The inner While skips tokens that are a single
                                                        ' space. The token type then chooses the action:
                                                        ' strings are copied, type 8 suppresses the closing
                                                        ' CR/LF, type 10 prints what has been gathered and
                                                        ' leaves the loop, and type 1 names a value to
                                                        ' print.
                                                        While (iPtr <= strProgramLine.Length)
                                                            fdFoundField.Field = " "
                                                            While (fdFoundField.Field = " ")
                                                                fdFoundField = fdFindNextField(strProgramLine, iPtr)
                                                                iPtr = iPtr + fdFoundField.Len
                                                            End While
                                                            If fdFoundField.Type = 6 Then   '******** Begin Printing String ***********
                                                                ' Quotes are stripped and a doubled quote becomes
                                                                ' one. For the token "A""B" the opening quote is
                                                                ' dropped, and the middle pair is copied once by
                                                                ' moving the index past the second quote. The
                                                                ' closing quote, followed by nothing, is also
                                                                ' dropped, giving A"B.
                                                                For iSrcLen = 1 To fdFoundField.Len
                                                                    SrcStr = Mid(fdFoundField.Field, iSrcLen, 1)
                                                                    If SrcStr = Chr(34) Then
                                                                        If Mid(fdFoundField.Field, iSrcLen + 1, 1) = Chr(34) Then
                                                                            iSrcLen = iSrcLen + 1
                                                                        Else
                                                                            SrcStr = ""
                                                                        End If
                                                                    End If
                                                                    sPrtData = sPrtData & SrcStr
                                                                Next iSrcLen
                                                            ElseIf fdFoundField.Type = 8 Then
                                                                bPrtPending = True ' Set Flag so User Does Not Automatically Override
                                                            ElseIf fdFoundField.Type = 7 Then      '****** End of Statement Reached
                                                            ElseIf fdFoundField.Type = 10 Then
                                                                ' Assigning SelectedText replaces the current
                                                                ' selection, so the text goes in at the caret rather
                                                                ' than being appended to the end.
                                                                txtPrintConsole.SelectedText = sPrtData
                                                                If Not bPrtPending Then txtPrintConsole.SelectedText = vbCrLf 'Print CR
                                                                Exit While
                                                            ElseIf fdFoundField.Type = 1 Then      '*************
                                                                ' A named value is printed according to its name.
                                                                ' Names without a case of their own print their
                                                                ' stored value truncated by Int.
                                                                Select Case fdFoundField.Field.ToLower
                                                                    Case "er"
                                                                        ' Printing er also resets variable ef to 0 after the
                                                                        ' error value has been read.
                                                                        sPrtData = sPrtData & CTLe(iSimActDoc).strReadSet_Var(True, "er", "", False)
                                                                        CTLe(iSimActDoc).strReadSet_Var(False, "ef", "0")
                                                                    ' Float variables are formatted from the packed pf
                                                                    ' setting, which strFill_Save_PRTFMT unpacks into
                                                                    ' PRTFMT. Sci 1 gives exponent format, otherwise
                                                                    ' fixed-point, with Dec digits, padded to Width;
                                                                    ' Jstfy 0 pads on the left. With Dec 2, Sci 0, Width
                                                                    ' 8 and value 3.14159, the format is F2, the text is
                                                                    ' 3.14 and the output is four spaces then 3.14. With
                                                                    ' Sci 1 the text would be 3.14e+000.
                                                                    Case "f1", "f2", "f3", "f4", "f5", "f6", "f7", "f8"
                                                                        '**** Print out the Float Variable ****
                                                                        sPF = CTLe(iSimActDoc).strReadSet_Var(True, "pf", "", False)
                                                                        strFill_Save_PRTFMT(True, sPF, PRTFMT)
                                                                        If PRTFMT.Sci = 1 Then sFormat = "e" Else sFormat = "F"
                                                                        sFormat = sFormat & PRTFMT.Dec.ToString
                                                                        TempStr = CTLe(iSimActDoc).strReadSet_Var(True, fdFoundField.Field, "", False)
                                                                        fValue = CDbl(TempStr) : TempStr = fValue.ToString(sFormat)
                                                                        If PRTFMT.Jstfy = 0 Then
                                                                            TempStr = TempStr.PadLeft(PRTFMT.Width)
                                                                        Else
                                                                            TempStr = TempStr.PadRight(PRTFMT.Width)
                                                                        End If
                                                                        sPrtData = sPrtData & TempStr
                                                                    Case "is"  '********* Check For IS Input Commands *******
                                                                        ' On LMDXM_58 and LMDAM_58, is with nothing after it
                                                                        ' lists all six inputs, one per line, as number,
                                                                        ' type and active flag. It also sets bPrtPending,
                                                                        ' because each listed line already ends in CR/LF. If
                                                                        ' an end-of-statement token follows instead, tokens
                                                                        ' are skipped until a number, stopping at type 10 or
                                                                        ' 2, and only that input is printed. Other devices
                                                                        ' print the stored variable.
                                                                        If (Doc_Win(iSimActDoc).Device = LMDXM_58) Or (Doc_Win(iSimActDoc).Device = LMDAM_58) Then
                                                                            fdFoundField = fdFindNextField(strProgramLine, iPtr) : iPtr = iPtr + fdFoundField.Len
                                                                            If fdFoundField.Field = "" Then
                                                                                For iCurPtr = 1 To 6
                                                                                    sPrtData = sPrtData & "IS = "
                                                                                    sPrtData = sPrtData & iCurPtr.ToString & ", "
                                                                                    sPrtData = sPrtData & INPS(iCurPtr).Type.ToString & ", "
                                                                                    sPrtData = sPrtData & INPS(iCurPtr).Active.ToString & vbCrLf
                                                                                Next iCurPtr
                                                                                bPrtPending = True
                                                                            Else  '*** An Input value follows the IS Parameter ***************'
                                                                                If (fdFoundField.Type = 7) Then
                                                                                    Do
                                                                                        fdFoundField = fdFindNextField(strProgramLine, iPtr) : iPtr = iPtr + fdFoundField.Len
                                                                                        If (fdFoundField.Type = 4) Then Exit Do
                                                                                    Loop While Not (fdFoundField.Type = 10) And Not (fdFoundField.Type = 2)
                                                                                End If '************* End Loop, when number is found ********************************
                                                                                If fdFoundField.Type = 4 Then   'iNum Found
                                                                                    ' Val parses the number token and CInt rounds it,
                                                                                    ' and the result indexes INPS directly.
                                                                                    iCurPtr = CInt(Val(fdFoundField.Field))
                                                                                    sPrtData = sPrtData & "IS = "
                                                                                    sPrtData = sPrtData & iCurPtr.ToString & ", "
                                                                                    sPrtData = sPrtData & INPS(iCurPtr).Type.ToString & ", "
                                                                                    sPrtData = sPrtData & INPS(iCurPtr).Active.ToString
                                                                                End If
                                                                            End If
                                                                        Else
                                                                            sPrtData = sPrtData & CTLe(iSimActDoc).strReadSet_Var(True, fdFoundField.Field)
                                                                        End If
                                                                    Case "it"
                                                                        ' it is read with a fourth argument of False on the
                                                                        ' listed device groups, and with the default
                                                                        ' arguments on any other device.
                                                                        Select Case Doc_Win(iSimActDoc).Device
                                                                            Case LMDXM_58
                                                                                sPrtData = sPrtData & CTLe(iSimActDoc).strReadSet_Var(True, "it", "", False)
                                                                            Case LMDAM_58
                                                                                sPrtData = sPrtData & CTLe(iSimActDoc).strReadSet_Var(True, "it", "", False)
                                                                            Case MAI_58, MDI_58
                                                                                sPrtData = sPrtData & CTLe(iSimActDoc).strReadSet_Var(True, "it", "", False)
                                                                            Case Else
                                                                                sPrtData = sPrtData & CTLe(iSimActDoc).strReadSet_Var(True, fdFoundField.Field)
                                                                        End Select
                                                                    Case "os"
                                                                        ' os mirrors is for the three outputs held in OTPS,
                                                                        ' with the same list-all and single-entry forms.
                                                                        If (Doc_Win(iSimActDoc).Device = LMDXM_58) Or (Doc_Win(iSimActDoc).Device = LMDAM_58) Then
                                                                            fdFoundField = fdFindNextField(strProgramLine, iPtr) : iPtr = iPtr + fdFoundField.Len
                                                                            If fdFoundField.Field = "" Then
                                                                                For iCurPtr = 1 To 3
                                                                                    sPrtData = sPrtData & "OS = "
                                                                                    sPrtData = sPrtData & iCurPtr.ToString & ", "
                                                                                    sPrtData = sPrtData & OTPS(iCurPtr).Type.ToString & ", "
                                                                                    sPrtData = sPrtData & OTPS(iCurPtr).Active.ToString & vbCrLf
                                                                                Next iCurPtr
                                                                                bPrtPending = True
                                                                            Else  'An Output value follows the OS Parameter
                                                                                If (fdFoundField.Type = 7) Then
                                                                                    Do
                                                                                        fdFoundField = fdFindNextField(strProgramLine, iPtr) : iPtr = iPtr + fdFoundField.Len
                                                                                        If (fdFoundField.Type = 4) Then Exit Do
                                                                                    Loop While Not (fdFoundField.Type = 10) And Not (fdFoundField.Type = 2)
                                                                                End If 'End Loop, when number is found
                                                                                If fdFoundField.Type = 4 Then   'iNum Found
                                                                                    iCurPtr = CInt(Val(fdFoundField.Field))
                                                                                    sPrtData = sPrtData & "OS = "
                                                                                    sPrtData = sPrtData & iCurPtr.ToString & ", "
                                                                                    sPrtData = sPrtData & OTPS(iCurPtr).Type.ToString & ", "
                                                                                    sPrtData = sPrtData & OTPS(iCurPtr).Active.ToString
                                                                                End If
                                                                            End If
                                                                        Else
                                                                            sPrtData = sPrtData & CTLe(iSimActDoc).strReadSet_Var(True, fdFoundField.Field)
                                                                        End If
                                                                    Case "pn"
                                                                        ' pn prints a device-specific name followed by
                                                                        ' Simulator. An unlisted device prints only the
                                                                        ' suffix.
                                                                        Select Case Doc_Win(iSimActDoc).Device
                                                                            Case MDI_58 : sPrtData = sPrtData & "MDI"
                                                                            Case MAI_58 : sPrtData = sPrtData & "MAI"
                                                                            Case LMDXM_58 : sPrtData = sPrtData & "LMDxM"
                                                                            Case LMDAM_58 : sPrtData = sPrtData & "LMDAM"
                                                                        End Select
                                                                        sPrtData = sPrtData & " Simulator"
                                                                    Case "s1", "s2", "s3", "s4", "s5", "s9", "s10", "s11", "s12"
                                                                        ' On MDI_58 and MAI_58 the digits after s select an
                                                                        ' IOS entry, so s10 gives Mid(s10, 2) = 10. That
                                                                        ' entry's type, active flag and source/sink flag are
                                                                        ' printed comma-separated. s6 to s8 are not in this
                                                                        ' list and fall to the default case.
                                                                        If (Doc_Win(iSimActDoc).Device = MDI_58) Or (Doc_Win(iSimActDoc).Device = MAI_58) Then
                                                                            iCurPtr = CInt(Val(Mid(fdFoundField.Field, 2)))
                                                                            sPrtData = sPrtData & IOS(iCurPtr).Type.ToString & ", " & IOS(iCurPtr).Active.ToString & ", " & IOS(iCurPtr).SrcSnk.ToString
                                                                        Else
                                                                            sPrtData = sPrtData & CTLe(iSimActDoc).strReadSet_Var(True, fdFoundField.Field)
                                                                        End If
                                                                    Case "sn"
                                                                        ' sn is built from today's date: the day of year
                                                                        ' padded to three digits, then the last two digits
                                                                        ' of the year, then the day of month padded to four
                                                                        ' digits. Day of year 45 and day of month 14 give
                                                                        ' 045, the two year digits, then 0014. Right keeps
                                                                        ' the last characters of the zero-prefixed text.
                                                                        sTemp = "000" : iTemp = DatePart(DateInterval.DayOfYear, Today)
                                                                        TempStr = Strings.Right(sTemp & iTemp.ToString, 3)
                                                                        sTemp = Mid(CStr(DatePart(DateInterval.Year, Today)), 3, 2).ToString
                                                                        TempStr = TempStr & sTemp
                                                                        sTemp = "0000" : iTemp = DatePart(DateInterval.Day, Today)
                                                                        TempStr = TempStr & Strings.Right(sTemp & iTemp.ToString, 4)
                                                                        sPrtData = sPrtData & TempStr
                                                                    Case "tb"
                                                                        sPrtData = sPrtData & CTLe(iSimActDoc).strReadSet_Var(True, fdFoundField.Field)      'where TB keeps its operands
                                                                    Case "uv"
                                                                        ' uv lists program, global and local user variables,
                                                                        ' one per line; global lines show G before the value
                                                                        ' and local lines show L. Each list is read from
                                                                        ' index 1 up to its count, and an empty list adds
                                                                        ' nothing.
                                                                        With CTLe(iSimActDoc)
                                                                            If CTLe(iSimActDoc).iProgUV_Ct > 0 Then
                                                                                For iUVIdx = 1 To .iProgUV_Ct
                                                                                    sPrtData = sPrtData & .ProgUV(iUVIdx).UV_Name & " = " & .ProgUV(iUVIdx).UV_Value.ToString & vbCrLf
                                                                                Next iUVIdx
                                                                            End If
                                                                            If CTLe(iSimActDoc).iGlobalUV_Ct > 0 Then
                                                                                For iUVIdx = 1 To .iGlobalUV_Ct
                                                                                    sPrtData = sPrtData & .GlobalUV(iUVIdx).UV_Name & " = G " & .GlobalUV(iUVIdx).UV_Value.ToString & vbCrLf
                                                                                Next iUVIdx
                                                                            End If
                                                                            If CTLe(iSimActDoc).iLocalUV_Ct > 0 Then
                                                                                For iUVIdx = 1 To .iLocalUV_Ct
                                                                                    sPrtData = sPrtData & .LocalUV(iUVIdx).UV_Name & " = L " & .LocalUV(iUVIdx).UV_Value.ToString & vbCrLf
                                                                                Next iUVIdx
                                                                            End If
                                                                        End With
                                                                    Case "vr"
                                                                        Select Case Doc_Win(iSimActDoc).Device
                                                                            Case LMDXM_58 : sDevice = "LMDxM"
                                                                            Case LMDAM_58 : sDevice = "LMDAM"
                                                                            Case MAI_58 : sDevice = "MAI"
                                                                            Case MDI_58 : sDevice = "MDI"
                                                                        End Select
                                                                        ' vr prints the device-specific name, then
                                                                        ' Simulator, then the application's assembly
                                                                        ' version.
                                                                        sPrtData = sPrtData & sDevice & " Simulator " & My.Application.Info.Version.ToString
                                                                    Case "vt"
                                                                        ' vt has its own read only on LMDXM_58; other
                                                                        ' devices use the default read.
                                                                        If Doc_Win(iSimActDoc).Device = LMDXM_58 Then
                                                                            sPrtData = sPrtData & CTLe(iSimActDoc).strReadSet_Var(True, "vt", "", False)
                                                                        Else
                                                                            sPrtData = sPrtData & CTLe(iSimActDoc).strReadSet_Var(True, fdFoundField.Field)
                                                                        End If
                                                                    Case Else
                                                                        ' Int converts the stored text to a number and
                                                                        ' rounds toward negative infinity, so 2.7 prints as
                                                                        ' 2 and -2.7 as -3.
                                                                        iTemp = Int(CTLe(iSimActDoc).strReadSet_Var(True, fdFoundField.Field))
                                                                        sPrtData = sPrtData & iTemp.ToString
                                                                End Select
                                                            End If
                                                        End While
                                                        ' After the token loop, the gathered text is
                                                        ' inserted and followed by CR/LF unless a token or a
                                                        ' listing set bPrtPending.
                                                        txtPrintConsole.SelectedText = sPrtData : If Not bPrtPending Then txtPrintConsole.SelectedText = vbCrLf 'Print CR
                                                    End If
                                                    Exit Do
                                                Case "ps", "rs"
                                                    Exit Do
                                                ' rt at stack depth 0 clears the highlight and ends
                                                ' the run through Stop_Simulator. Otherwise the line
                                                ' returned by iPushPopStack(False) becomes the
                                                ' current line.
                                                Case "rt"
                                                    With CTLe(iSimActDoc)
                                                        If .iStackPtr = 0 Then
                                                            If .iHighlightedLine > 0 Then .Highlight_Line(.iHighlightedLine, False)
                                                            Stop_Simulator()
                                                        Else
                                                            .iPgmCurLine = iPushPopStack(False)
                                                        End If
                                                    End With
                                                    Exit Do
                                                Case "s"
                                                    Exit Do
                                                Case "sc"
                                                    Exit Do
                                                ' sl follows the same two-operand pattern as ma and
                                                ' mr, passing the first value and the optional
                                                ' non-zero flag to Plot_Slew.
                                                Case "sl"
                                                    iDInVal = GetValResult.Value : bActiveFound = False : iPtr = GetValResult.NewPtr
                                                    If (iPtr < strProgramLine.Length) Then
                                                        GetValResult = rsltGetValue(strProgramLine, iPtr)
                                                        bActiveFound = (CInt(GetValResult.Value) <> 0)
                                                    End If
                                                    Plot_Slew(iDInVal, bActiveFound)
                                                    Exit Do
                                                Case "ug"
                                                    Exit Do
                                                Case "va"
                                                    ' va skips tokens made only of spaces to find the
                                                    ' variable name; comparing against Space of the
                                                    ' field's length matches a space-only token of any
                                                    ' width. NewPtr is then set to just after the name.
                                                    ' An unknown name is created with AddUsrVar from the
                                                    ' next value. An existing name does not leave the
                                                    ' loop here, so the loop goes on reading the next
                                                    ' operand.
                                                    fdFoundField.Field = " "
                                                    While (fdFoundField.Field = Space(fdFoundField.Field.Length))
                                                        fdFoundField = fdFindNextField(strProgramLine, iPtr)
                                                        iPtr = iPtr + fdFoundField.Len
                                                    End While
                                                    TempVar = fdFoundField.Field
                                                    GetValResult.NewPtr = iPtr '********  Update GetValResult.NewPtr ************************************
                                                    If wFindLabel(TempVar.ToUpper, True, DummyUV, Doc_Win(iSimActDoc).Device, iSimActDoc).Table = 0 Then   '*** Unknown User Variable
                                                        iPtr = GetValResult.NewPtr : GetValResult = rsltGetValue(strProgramLine, iPtr)
                                                        AddUsrVar(fdFoundField.Field, GetValResult.Value, "")
                                                        Exit Do
                                                    End If
                                            End Select
                                            ' Shared step for cases that do not leave the loop:
                                            ' count the operand, move to where the last read ended
                                            ' and read the next value.
                                            iIndx = iIndx + 1 : iPtr = GetValResult.NewPtr : GetValResult = rsltGetValue(strProgramLine, iPtr)
                                        Loop While (GetValResult.Fault = 0) And (iPtr <= strProgramLine.Length)
                                    End If 'Make sure it is a known first character
                                Else  'This is a Right Hand Side List of one or more Field Items
                                    ' For settable names, TempVar holds the lower-case name and
                                    ' each value after it is read in turn. iIndx counts the values
                                    ' read so far, which tells multi-operand names such as is, os,
                                    ' s1 to s12, pf and the trip settings which operand they have.
                                    ' Most names leave with Exit While after their value; those
                                    ' without it keep reading until a value faults or the line
                                    ' ends.
                                    TempVar = fdFoundField.Field.ToLower
                                    GetValResult = rsltGetValue(strProgramLine, iPtr)
                                    While (GetValResult.Fault = 0) And (iPtr <= strProgramLine.Length)
                                        If GetValResult.RightSide Then  'Needed in case it was 10 > iX or iY = 264 or iX = iy
                                            Select Case TempVar
                                                Case "ee"
                                                    ' ee derives the motor-to-encoder ratio 200 × ms /
                                                    ' (4 × el) from the stored values and refuses to
                                                    ' enable when it is below 2. For example, ms 256 and
                                                    ' el 512 give 51200 / 2048 = 25. On devices other
                                                    ' than MDI_58, variable as must also be 0, and only
                                                    ' then is ee stored. fEE_Ratio is a form field that
                                                    ' the c1, c2 and p conversions below use.
                                                    fEE_Ratio = CSng(200 * (Val(CTLe(iSimActDoc).strReadSet_Var(True, "ms"))) / CDbl(4 * Val(CTLe(iSimActDoc).strReadSet_Var(True, "el"))))
                                                    If fEE_Ratio < 2 Then
                                                        sTemp = "ILLEGAL_MTR_ENC" : Set_USER_Error(sTemp, "The current MS and EL generate a Motor/Encoder Ratio < 2.0")
                                                    Else
                                                        If Doc_Win(iSimActDoc).Device <> MDI_58 Then
                                                            iDInVal = Val(CTLe(iSimActDoc).strReadSet_Var(True, "as"))
                                                            If iDInVal <> 0 Then sTemp = "BAD_DATA" : Set_USER_Error(sTemp, "As must = 0 inorder to Enable the Encoder") : Exit While
                                                        End If
                                                        CTLe(iSimActDoc).strReadSet_Var(False, TempVar, GetValResult.Value)
                                                    End If
                                                    Exit While
                                                Case "el"
                                                    ' el checks the same ratio using the new el value
                                                    ' instead of the stored one, so the check comes
                                                    ' before the store. ms 256 with el 1000 gives 51200
                                                    ' / 4000 = 12.8 and is accepted, while el 8000 gives
                                                    ' 1.6 and raises ILLEGAL_MTR_ENC.
                                                    fEE_Ratio = CSng(Val(CTLe(iSimActDoc).strReadSet_Var(True, "ms")) * 200 / CDbl(GetValResult.Value * 4))
                                                    If fEE_Ratio < 2 Then
                                                        sTemp = "ILLEGAL_MTR_ENC" : Set_USER_Error(sTemp, "The current MS and EL generate a Motor/Encoder Ratio < 2.0")
                                                    Else
                                                        CTLe(iSimActDoc).strReadSet_Var(False, TempVar, GetValResult.Value)
                                                    End If
                                                    Exit While
                                                Case "er"
                                                    ' er passes the value to Set_USER_Error with an
                                                    ' empty code and text. It has no Exit While, so
                                                    ' later values on the line are also read.
                                                    Set_USER_Error("", "", GetValResult.Value)
                                                Case "f1", "f2", "f3", "f4", "f5", "f6", "f7", "f8"
                                                    CTLe(iSimActDoc).strReadSet_Var(False, TempVar, GetValResult.Value)
                                                ' i5 takes the simulated analog voltage from a
                                                ' numeric control and scales the 0 to 5 range onto
                                                ' counts. A value of 2.5 gives 2.5 / 5 × 1023 =
                                                ' 511.5 on MAI_58 and MDI_58, and 2.5 / 5 × 4095 =
                                                ' 2047.5 on LMDXM_58. CLng rounds halves to the even
                                                ' neighbour, giving 512 and 2048.
                                                Case "i5"  'Analog In Zero Simulation
                                                    Select Case Doc_Win(iSimActDoc).Device
                                                        Case MAI_58, MDI_58 : iDInVal = CLng(CDbl(nudIO5.Value) / 5 * 1023)
                                                        Case LMDXM_58 : iDInVal = CLng(CDbl(nudAnalogIn.Value) / 5 * 4095)
                                                    End Select
                                                    CTLe(iSimActDoc).strReadSet_Var(False, TempVar, Format(iDInVal))
                                                    Exit While
                                                Case "in"
                                                    Select Case Doc_Win(iSimActDoc).Device
                                                        Case MAI_58, MDI_58
                                                            iDInVal = 0
                                                            For iIOP = 1 To 12
                                                                Select Case iIOP
                                                                    Case 1
                                                                        iDInVal = iDInVal + CLng((ckbIO1.Checked And 1) * 2 ^ (iIOP - 1))
                                                                    Case 2
                                                                        iDInVal = iDInVal + CLng((ckbIO2.Checked And 1) * 2 ^ (iIOP - 1))
                                                                    Case 3
                                                                        iDInVal = iDInVal + CLng((ckbIO3.Checked And 1) * 2 ^ (iIOP - 1))
                                                                    Case 4
                                                                        iDInVal = iDInVal + CLng((ckbIO4.Checked And 1) * 2 ^ (iIOP - 1))
                                                                    Case 9
                                                                        iDInVal = iDInVal + CLng((ckbIO9.Checked And 1) * 2 ^ (iIOP - 5))
                                                                    Case 10
                                                                        iDInVal = iDInVal + CLng((ckbIO10.Checked And 1) * 2 ^ (iIOP - 5))
                                                                    Case 11
                                                                        iDInVal = iDInVal + CLng((ckbIO11.Checked And 1) * 2 ^ (iIOP - 5))
                                                                    Case 12
                                                                        iDInVal = iDInVal + CLng((ckbIO12.Checked And 1) * 2 ^ (iIOP - 5))
                                                                End Select
                                                            Next iIOP
                                                            CTLe(iSimActDoc).strReadSet_Var(False, TempVar, Format(iDInVal))
                                                        Case LMDXM_58
                                                            iDInVal = 0
                                                            For iIOP = 1 To 4
                                                                Select Case iIOP
                                                                    Case 1
                                                                        iDInVal = iDInVal + CLng((ckbI1.Checked And 1) * 2 ^ (iIOP - 1))
                                                                    Case 2
                                                                        iDInVal = iDInVal + CLng((ckbI2.Checked And 1) * 2 ^ (iIOP - 1))
                                                                    Case 3
                                                                        iDInVal = iDInVal + CLng((ckbI3.Checked And 1) * 2 ^ (iIOP - 1))
                                                                    Case 4
                                                                        iDInVal = iDInVal + CLng((ckbI4.Checked And 1) * 2 ^ (iIOP - 1))
                                                                End Select
                                                            Next iIOP
                                                            CTLe(iSimActDoc).strReadSet_Var(False, TempVar, Format(iDInVal))
                                                    End Select
                                                    Exit While
                                                ' is takes three operands: the input number, its
                                                ' type and its active level. INPT maps each type to
                                                ' the input that owns it, with 0 meaning free. A
                                                ' type above 15, or one owned by a different input,
                                                ' is refused. Input 5 (iIOP - 1 = 4) accepts only
                                                ' types 9 and 10, and input 6 stores any value but
                                                ' reports a non-zero one. A fourth operand ends the
                                                ' loop.
                                                Case "is"
                                                    Select Case iIndx
                                                        Case 0 : iIOP = CInt(GetValResult.Value)
                                                        Case 1
                                                            Select Case iIOP - 1
                                                                Case 0, 1, 2, 3
                                                                    If GetValResult.Value > 15.0# Then
                                                                        Set_USER_Error("NOT_IO_TYP", "Trying to set Input to Illegal Type")
                                                                    ElseIf (INPT(CInt(GetValResult.Value)) = 0) Or (INPT(CInt(GetValResult.Value)) = iIOP) Then
                                                                        INPS(iIOP).Type = CInt(GetValResult.Value)
                                                                        If GetValResult.Value = 0 Then INPT(CInt(GetValResult.Value)) = 0 Else INPT(CInt(GetValResult.Value)) = iIOP
                                                                        INPL(iIOP) = 0
                                                                    Else
                                                                        Set_USER_Error("PREV_DFND", "Trying to set multiple inputs to the same type")
                                                                    End If
                                                                Case 4  'IO#5 can be set as an Analog Input
                                                                    If (GetValResult.Value = 9.0#) Or (GetValResult.Value = 10.0#) Then  'OK add Analog In
                                                                        INPS(iIOP).Type = CInt(GetValResult.Value)
                                                                        INPT(CInt(GetValResult.Value)) = iIOP
                                                                        INPL(iIOP) = 0
                                                                    Else
                                                                        Set_USER_Error("NOT_IO_TYP", "Trying to set Analog In to Illegal Type")
                                                                    End If
                                                                Case 5
                                                                    If GetValResult.Value <> 0.0# Then
                                                                        Set_USER_Error("NOT_IO_TYP", "Illegal Type Ignored")
                                                                    End If
                                                                    INPS(iIOP).Type = CInt(GetValResult.Value)
                                                                    INPT(CInt(GetValResult.Value)) = iIOP
                                                                    INPL(iIOP) = 0
                                                            End Select
                                                        Case 2
                                                            ' The third operand sets Active to 0 or 1, echoes
                                                            ' the line to a connected device and refreshes the
                                                            ' type and active display.
                                                            If GetValResult.Value = 0.0# Then
                                                                INPS(iIOP).Active = 0
                                                            Else
                                                                INPS(iIOP).Active = 1
                                                            End If
                                                            If tsbtnMotor.Checked Then   'Send the command to SM if Connected
                                                                Send_To_ActiveComm(strProgramLine) : Get_Response()
                                                            End If
                                                            Show_Type_Active(iIOP, True)
                                                        Case Else
                                                            Exit While
                                                    End Select
                                                Case "o1"
                                                    ' Output levels become check states: 0 shows
                                                    ' Unchecked, and any non-zero value gives CheckState
                                                    ' 2, which is Indeterminate. GetValResult.Value is
                                                    ' replaced by that state before it is used.
                                                    If GetValResult.Value = 0.0# Then GetValResult.Value = CType(0, Int32) Else GetValResult.Value = CType(2, Int32)
                                                    ckbO1.CheckState = GetValResult.Value
                                                    If tsbtnMotor.Checked Then
                                                        Send_To_ActiveComm(strProgramLine) : Get_Response()
                                                    End If
                                                    Exit While
                                                Case "o2"
                                                    If GetValResult.Value = 0.0# Then GetValResult.Value = CType(0, Int32) Else GetValResult.Value = CType(2, Int32)
                                                    ckbO2.CheckState = GetValResult.Value
                                                    If tsbtnMotor.Checked Then
                                                        Send_To_ActiveComm(strProgramLine) : Get_Response()
                                                    End If
                                                    Exit While
                                                Case "o3"
                                                    If GetValResult.Value = 0.0# Then GetValResult.Value = CType(0, Int32) Else GetValResult.Value = CType(2, Int32)
                                                    ckbO3.CheckState = GetValResult.Value
                                                    If tsbtnMotor.Checked Then
                                                        Send_To_ActiveComm(strProgramLine) : Get_Response()
                                                    End If
                                                    Exit While
                                                ' os takes the output number, its type and its
                                                ' active level. OTPT maps each type to its output,
                                                ' with 16 as the free marker. A type owned by
                                                ' another output raises NOT_IO_TYP through
                                                ' ecReadSet_Error, and OTPS(iIOP).Type is assigned
                                                ' after the check in both outcomes.
                                                Case "os"
                                                    Select Case iIndx
                                                        Case 0 : iIOP = CInt(GetValResult.Value)
                                                        Case 1
                                                            If (OTPT(CInt(GetValResult.Value)) = 16) Or (OTPT(CInt(GetValResult.Value)) = iIOP) Then
                                                                OTPS(iIOP).Type = CInt(GetValResult.Value)
                                                                If GetValResult.Value = 16.0# Then OTPT(CInt(GetValResult.Value)) = 16 Else OTPT(CInt(GetValResult.Value)) = iIOP
                                                            Else
                                                                CTLe(iSimActDoc).ecReadSet_Error("NOT_IO_TYP")
                                                            End If
                                                            OTPS(iIOP).Type = CInt(GetValResult.Value)
                                                        Case 2
                                                            ' The third operand stores the active level and
                                                            ' echoes the line to a connected device. It then
                                                            ' mirrors outputs 1 to 3 onto ckbO1 to ckbO3 as
                                                            ' Unchecked or Indeterminate and refreshes the
                                                            ' display.
                                                            OTPS(iIOP).Active = CInt(GetValResult.Value)
                                                            If tsbtnMotor.Checked Then   'Send the command to SM if Connected
                                                                Send_To_ActiveComm(strProgramLine) : Get_Response()
                                                            End If
                                                            If GetValResult.Value = 0.0# Then GetValResult.Value = CType(0, Int32) Else GetValResult.Value = CType(2, Int32)
                                                            Select Case iIOP - 1
                                                                Case 0
                                                                    ckbO1.CheckState = GetValResult.Value
                                                                Case 1
                                                                    ckbO2.CheckState = GetValResult.Value
                                                                Case 2
                                                                    ckbO3.CheckState = GetValResult.Value
                                                            End Select
                                                            Show_Type_Active(iIOP, False)
                                                        Case Else
                                                            Exit While
                                                    End Select
                                                ' ot writes a bit pattern to the outputs. On MAI_58
                                                ' and MDI_58 only points whose IOS type is 16
                                                ' change: bits 0 to 3 drive IO1 to IO4, bits 4 to 7
                                                ' drive IO9 to IO12, and a set bit shows CheckState
                                                ' 2. The value 33 sets IO1 and IO10 when both are
                                                ' type 16. On LMDXM_58 bits 0 to 2 drive O1 to O3.
                                                ' The line is echoed to a connected device.
                                                Case "ot"
                                                    Select Case Doc_Win(iSimActDoc).Device
                                                        Case MAI_58, MDI_58
                                                            If iIndx = 0 Then
                                                                For iIOP = 1 To 12  ' Steps through the ckbIO12 controls
                                                                    If (iIOP <= 4) Or (iIOP >= 9) Then
                                                                        If IOS(iIOP).Type = 16 Then
                                                                            If iIOP <= 4 Then
                                                                                iDInVal = GetValResult.Value And (2 ^ (iIOP - 1))
                                                                            ElseIf iIOP >= 9 Then
                                                                                iDInVal = GetValResult.Value And (2 ^ (iIOP - 5))
                                                                            End If
                                                                            If Not (iDInVal = 0) Then iDInVal = 1
                                                                            If iDInVal = 0 Then iDInVal = 0 Else iDInVal = 2
                                                                            Select Case iIOP
                                                                                Case 1 : ckbIO1.CheckState = iDInVal
                                                                                Case 2 : ckbIO2.CheckState = iDInVal
                                                                                Case 3 : ckbIO3.CheckState = iDInVal
                                                                                Case 4 : ckbIO4.CheckState = iDInVal
                                                                                Case 9 : ckbIO9.CheckState = iDInVal
                                                                                Case 10 : ckbIO10.CheckState = iDInVal
                                                                                Case 11 : ckbIO11.CheckState = iDInVal
                                                                                Case 12 : ckbIO12.CheckState = iDInVal
                                                                            End Select
                                                                        End If
                                                                    End If
                                                                Next iIOP
                                                                If tsbtnMotor.Checked Then
                                                                    Send_To_ActiveComm(strProgramLine) : Get_Response()
                                                                End If
                                                            End If
                                                        Case LMDXM_58
                                                            If iIndx = 0 Then
                                                                For iIOP = 1 To 3  ' Steps through the ckbO3 controls
                                                                    iDInVal = GetValResult.Value And (2 ^ (iIOP - 1))
                                                                    If Not (iDInVal = 0) Then iDInVal = 1
                                                                    If iDInVal = 0 Then iDInVal = 0 Else iDInVal = 2
                                                                    Select Case iIOP
                                                                        Case 1 : ckbO1.CheckState = iDInVal
                                                                        Case 2 : ckbO2.CheckState = iDInVal
                                                                        Case 3 : ckbO3.CheckState = iDInVal
                                                                    End Select
                                                                Next iIOP
                                                                If tsbtnMotor.Checked Then
                                                                    Send_To_ActiveComm(strProgramLine) : Get_Response()
                                                                End If
                                                            End If
                                                    End Select
                                                    Exit While
                                                ' pf on LMDXM_58 and LMDAM_58 takes width, decimals,
                                                ' scientific flag and justification, in that order.
                                                ' Only after the fourth is PRTFMT packed back into
                                                ' variable pf, which the float printing in pr
                                                ' unpacks. On other devices the values are read and
                                                ' ignored.
                                                Case "pf"
                                                    If (Doc_Win(iSimActDoc).Device = LMDXM_58) Or (Doc_Win(iSimActDoc).Device = LMDAM_58) Then
                                                        Select Case iIndx
                                                            Case 0
                                                                PRTFMT.Width = GetValResult.Value
                                                            Case 1
                                                                PRTFMT.Dec = GetValResult.Value
                                                            Case 2
                                                                PRTFMT.Sci = GetValResult.Value
                                                            Case 3
                                                                PRTFMT.Jstfy = GetValResult.Value
                                                                CTLe(iSimActDoc).strReadSet_Var(False, "pf", strFill_Save_PRTFMT(False, "", PRTFMT))
                                                            Case Else
                                                                Exit While
                                                        End Select
                                                    End If
                                                ' On MAI_58 and MDI_58, s1 to s12 configure an IO
                                                ' point. The number after s picks the point, the
                                                ' first operand is its type, the second its active
                                                ' level and the third source or sink. IOT maps each
                                                ' type to the point that owns it, and 0 and 16 count
                                                ' as free.
                                                Case "s1", "s2", "s3", "s4", "s5", "s6", "s7", "s8", "s9", "s10", "s11", "s12"   'Note S5 - S8 can be either INPS or IOS depending on model
                                                    If (Doc_Win(iSimActDoc).Device = MAI_58) Or (Doc_Win(iSimActDoc).Device = MDI_58) Then
                                                        Select Case iIndx
                                                            Case 0 : iIOP = CInt(Val(Mid(TempVar, 2))) : iOpVal = CInt(GetValResult.Value)  'iOpVal = Value after First Comma
                                                                Select Case iIOP - 1
                                                                    ' Points 1 to 4 and 9 to 12 accept input types 0 to
                                                                    ' 8 and 11, and output types 16, 17, 18, 20 and 23,
                                                                    ' when the type is free or is 0 or 16 itself. Types
                                                                    ' 21, 24 and 25 are allowed only on MAI_58. Point 5
                                                                    ' takes only 9 or 10, and point 6 stores any value
                                                                    ' but reports a non-zero one.
                                                                    Case 0, 1, 2, 3, 8, 9, 10, 11
                                                                        Select Case iOpVal
                                                                            Case 0, 1, 2, 3, 4, 5, 6, 7, 8, 11
                                                                                If (iOpVal = 0) Or (IOT(iOpVal) = 0) Or (IOT(iOpVal) = 16) Then   'Check if iOpVal will be a correct type
                                                                                    IOS(iIOP).Type = iOpVal
                                                                                    If GetValResult.Value = 0.0# Then IOT(CInt(GetValResult.Value)) = 0 Else IOT(CInt(GetValResult.Value)) = iIOP
                                                                                    INPL(iIOP) = 0
                                                                                    INPE(iIOP) = 0
                                                                                Else
                                                                                    Set_USER_Error("PREV_DFND", "Trying to set multiple inputs to the same type")
                                                                                End If
                                                                            Case 16, 17, 18, 20, 23
                                                                                If (iOpVal = 16) Or (IOT(iOpVal) = 0) Or (IOT(iOpVal) = 16) Then
                                                                                    IOS(iIOP).Type = iOpVal : IOT(iOpVal) = iIOP
                                                                                Else
                                                                                    Set_USER_Error("PREV_DFND", "Trying to set multiple outputs to the same type")
                                                                                End If
                                                                            Case 21, 24, 25   'User Can Have only one PWM Out
                                                                                If Doc_Win(iSimActDoc).Device = MAI_58 Then
                                                                                    IOS(iIOP).Type = iOpVal : IOT(iOpVal) = iIOP
                                                                                Else
                                                                                    Set_USER_Error("NOT_IO_TYP", "Trying to set output to Illegal Type")
                                                                                End If
                                                                            Case Else
                                                                                Set_USER_Error("NOT_IO_TYP", "Trying to set output to Illegal Type")
                                                                        End Select
                                                                    Case 4  'IO#5 can be set as an Analog Input
                                                                        If (iOpVal = 9.0#) Or (iOpVal = 10.0#) Then  'OK add Analog In
                                                                            IOS(iIOP).Type = iOpVal : IOT(iOpVal) = iIOP : INPL(iIOP) = 0
                                                                        Else
                                                                            Set_USER_Error("NOT_IO_TYP", "Trying to set Analog In to Illegal Type")
                                                                        End If
                                                                    Case 5
                                                                        If (iOpVal <> 0.0#) Then Set_USER_Error("NOT_IO_TYP", "Illegal Type Ignored")
                                                                        IOS(iIOP).Type = iOpVal : IOT(iOpVal) = iIOP : INPL(iIOP) = 0
                                                                End Select
                                                            ' The second operand sets Active to 0 or 1 and
                                                            ' refreshes the display.
                                                            Case 1
                                                                If GetValResult.Value = 0.0# Then
                                                                    IOS(iIOP).Active = 0
                                                                Else
                                                                    IOS(iIOP).Active = 1
                                                                End If
                                                                Show_Type_Active(iIOP, False)
                                                            ' The third operand sets source or sink to 0 or 1.
                                                            ' It is the only s-operand that sends the line to a
                                                            ' connected device, so a line has to reach it for
                                                            ' the device to see the change.
                                                            Case 2
                                                                If (GetValResult.Value = 0.0#) Then
                                                                    IOS(iIOP).SrcSnk = 0
                                                                Else
                                                                    IOS(iIOP).SrcSnk = 1
                                                                End If
                                                                If tsbtnMotor.Checked Then
                                                                    Send_To_ActiveComm(strProgramLine)
                                                                    Get_Response()
                                                                End If
                                                                Show_Type_Active(iIOP, False)
                                                            Case Else
                                                                Exit While
                                                        End Select
                                                    End If
                                                ' ta on LMDXM_58 and MAI_58 takes a flag number from
                                                ' 1 to 31 and a value below 11120, and stores both
                                                ' through the five-argument strReadSet_Var. MDI_58
                                                ' and other devices read the values but store
                                                ' nothing.
                                                Case "ta"   '******* Tell (0-31) User Flags *******
                                                    Select Case Doc_Win(iSimActDoc).Device
                                                        Case LMDXM_58, MAI_58
                                                            Select Case iIndx
                                                                Case 0 : iIOP = CInt(GetValResult.Value)
                                                                Case 1
                                                                    If (iIOP > 0) And (iIOP <= 31) Then
                                                                        If GetValResult.Value < 11120 Then
                                                                            CTLe(iSimActDoc).strReadSet_Var(False, TempVar, iIOP.ToString, True, GetValResult.Value.ToString)
                                                                        Else
                                                                            Set_USER_Error("BAD_DATA", "Illegal Flags")
                                                                        End If
                                                                    Else
                                                                        Set_USER_Error("BAD_DATA", "Max. setting = 31")
                                                                    End If
                                                                    Exit While
                                                            End Select
                                                        Case MDI_58
                                                    End Select
                                                ' With bBottler set, tb fills one row of TBL: an
                                                ' index from 0 to 1001, then MP, TP and a delay, and
                                                ' the row is written when the fourth operand
                                                ' arrives. For tb 5, 2, 3, 0.5, row 5 gets MP 2, TP
                                                ' 3 and TS 0.5. Without bBottler, each operand is
                                                ' stored in variable tb in turn.
                                                Case "tb"   '******* Set the PROGRAM Table Settings *******
                                                    If bBottler Then
                                                        Select Case iIndx
                                                            Case 0 : iDInVal = GetValResult.Value
                                                                If (iDInVal >= 0) And (iDInVal <= 1001) Then
                                                                    PrgTblIndex = iDInVal
                                                                Else
                                                                    Set_USER_Error("BAD_DATA", "Range = 0 to 1001")
                                                                    Exit While
                                                                End If
                                                            Case 1 : iTempMprt = CInt(GetValResult.Value)
                                                            Case 2 : iTempTprt = CInt(GetValResult.Value)
                                                            Case 3 : fTempDelay = CSng(GetValResult.Value)
                                                                TBL(PrgTblIndex).MP = iTempMprt
                                                                TBL(PrgTblIndex).TP = iTempTprt
                                                                TBL(PrgTblIndex).TS = fTempDelay
                                                        End Select
                                                    Else
                                                        CTLe(iSimActDoc).strReadSet_Var(False, TempVar, GetValResult.Value.ToString)
                                                    End If
                                                ' tc stores a single value of at most 11120,
                                                ' including 11120 itself, and then leaves. Larger
                                                ' values raise BAD_DATA.
                                                Case "tc"   '******* Set the Time Out Count *******
                                                    Select Case iIndx
                                                        Case 0
                                                            If GetValResult.Value <= 11120 Then
                                                                CTLe(iSimActDoc).strReadSet_Var(False, TempVar, GetValResult.Value.ToString)
                                                            Else
                                                                Set_USER_Error("BAD_DATA", "Illegal User Program Address")
                                                            End If
                                                            Exit While
                                                        Case Else
                                                    End Select
                                                ' te enables trips from a bit mask of at most 127.
                                                ' Each set bit needs its trip defined first, checked
                                                ' through mcRead_MCodeVar: bit 0 checks ti, bit 1
                                                ' tp, bit 2 tc, bit 3 tt, bit 4 tr, bit 5 ta and bit
                                                ' 6 tm. So te 9 needs both ti and tt. If any of them
                                                ' is undefined, BAD_DATA is raised and te is not
                                                ' stored.
                                                Case "te"   '******* Set the Trip on Event *******
                                                    If (GetValResult.Value <= 127) Then 'Test for illegal value
                                                        bFound2 = False
                                                        With CTLe(iSimActDoc)
                                                            ' iPtr is reused as the bit number 0 to 6, and the
                                                            ' branch leaves the While right after, so the line
                                                            ' pointer is not read again. A set bit 3 also starts
                                                            ' Trip_Tmr with tt's VAL as the interval in
                                                            ' milliseconds, and a clear bit 3 stops it.
                                                            For iPtr = 0 To 6 'Checks for Defined Trips
                                                                If (GetValResult.Value And (2 ^ iPtr)) <> 0 Then
                                                                    fTemp = 2 ^ iPtr
                                                                    Select Case fTemp
                                                                        Case 1
                                                                            If Val(.mcRead_MCodeVar("ti").VAL2) = 0 Then bFound2 = True
                                                                        Case 2
                                                                            If Val(.mcRead_MCodeVar("tp").VAL) = 0 Then bFound2 = True
                                                                        Case 4
                                                                            If Val(.mcRead_MCodeVar("tc").VAL) = 0 Then bFound2 = True
                                                                        Case 8
                                                                            If Val(.mcRead_MCodeVar("tt").VAL2) = 0 Then
                                                                                bFound2 = True
                                                                            Else
                                                                                bTripOnTime = True
                                                                                Trip_Tmr.Interval = CInt(Val(.mcRead_MCodeVar("tt").VAL)) : Trip_Tmr.Start()
                                                                            End If
                                                                        Case 16
                                                                            If Val(.mcRead_MCodeVar("tr").VAL2) = 0 Then bFound2 = True
                                                                        Case 32
                                                                            If Val(.mcRead_MCodeVar("ta").VAL2) = 0 Then bFound2 = True
                                                                        Case 64
                                                                            If Val(.mcRead_MCodeVar("tm").VAL) = 0 Then bFound2 = True
                                                                    End Select
                                                                Else
                                                                    Select Case 2 ^ iPtr
                                                                        Case 8 : bTripOnTime = False : Trip_Tmr.Stop()
                                                                    End Select
                                                                End If
                                                            Next iPtr
                                                            If bFound2 Then Set_USER_Error("BAD_DATA", "Trip Not Defined") Else .strReadSet_Var(False, TempVar, GetValResult.Value.ToString)
                                                        End With
                                                        Exit While
                                                    Else
                                                        Set_USER_Error("BAD_DATA", "Illegal Trip Enable")
                                                    End If
                                                ' ti takes an input number from 1 to 4 and a value
                                                ' below 11120, and stores them as a pair.
                                                Case "ti"   '******* Set Trip Pin Reaction No. *******
                                                    Select Case iIndx
                                                        Case 0 : iIOP = CInt(GetValResult.Value)
                                                        Case 1
                                                            If (iIOP > 0) And (iIOP <= 4) Then
                                                                If GetValResult.Value < 11120 Then
                                                                    CTLe(iSimActDoc).strReadSet_Var(False, TempVar, iIOP.ToString, True, GetValResult.Value.ToString)
                                                                Else
                                                                    Set_USER_Error("BAD_DATA", "Illegal User Program Address")
                                                                End If
                                                            Else
                                                                Set_USER_Error("BAD_DATA", "Illegal Input Number")
                                                            End If
                                                            Exit While
                                                        Case Else
                                                    End Select
                                                ' tm leaves the loop on LMDXM_58 and LMDAM_58
                                                ' without storing anything. On other devices it has
                                                ' no Exit While and also stores nothing, so later
                                                ' values are simply read.
                                                Case "tm"   '******* Tell Travel Clicks *******
                                                    If (Doc_Win(iSimActDoc).Device = LMDXM_58) Or (Doc_Win(iSimActDoc).Device = LMDAM_58) Then
                                                        Exit While
                                                    End If
                                                ' tp keeps the first operand and stores it together
                                                ' with a second value, which must be below 11120.
                                                Case "tp"   '******* Set the Trip Stop on Command Number *******
                                                    Select Case iIndx
                                                        Case 0 : iDInVal = GetValResult.Value
                                                        Case 1
                                                            If GetValResult.Value < 11120 Then
                                                                CTLe(iSimActDoc).strReadSet_Var(False, TempVar, iDInVal.ToString, True, GetValResult.Value.ToString)
                                                            Else
                                                                Set_USER_Error("BAD_DATA", "Illegal User Program Address")
                                                            End If
                                                            Exit While
                                                        Case Else
                                                    End Select
                                                ' tr keeps the first operand, reads the second into
                                                ' iLineLen only, and stores the first together with
                                                ' the third. The third must be below 11120 and at
                                                ' most 65535.
                                                Case "tr"   '******* Set a Trip Repeat Cycle No. *******
                                                    Select Case iIndx
                                                        Case 0 : iDInVal = GetValResult.Value
                                                        Case 1 : iLineLen = CInt(GetValResult.Value)
                                                        Case 2
                                                            If (GetValResult.Value < 11120) Then
                                                                If GetValResult.Value <= 65535 Then
                                                                    CTLe(iSimActDoc).strReadSet_Var(False, TempVar, iDInVal.ToString, True, GetValResult.Value.ToString)
                                                                Else
                                                                    Set_USER_Error("BAD_DATA", "Exceeds Repeat Max. (65535)")
                                                                End If
                                                            Else
                                                                Set_USER_Error("BAD_DATA", "Illegal User Program Address")
                                                            End If
                                                            Exit While
                                                        Case Else
                                                    End Select
                                                ' tt stores the first operand together with a second
                                                ' value, which must be below 11120 and at most
                                                ' 65535.
                                                Case "tt"   '******* Set Time (in Milliseconds) for Trip to Take *******
                                                    Select Case iIndx
                                                        Case 0 : iDInVal = GetValResult.Value
                                                        Case 1
                                                            If (GetValResult.Value < 11120) Then
                                                                If GetValResult.Value <= 65535 Then
                                                                    CTLe(iSimActDoc).strReadSet_Var(False, TempVar, iDInVal.ToString, True, GetValResult.Value.ToString)
                                                                Else
                                                                    Set_USER_Error("BAD_DATA", "Illegal Time setting (65535 mSec Max)")
                                                                End If
                                                            Else
                                                                Set_USER_Error("BAD_DATA", "Illegal User Program Address")
                                                            End If
                                                            Exit While
                                                        Case Else
                                                    End Select
                                                ' Any other settable name stores each value directly
                                                ' and then keeps the position variables consistent.
                                                ' With ee equal to 1, c1 and p are divided by
                                                ' fEE_Ratio into c2 and p, and c2 is multiplied into
                                                ' c1 and p; with a ratio of 25, p = 5000 sets c2 and
                                                ' p to 200. With ee off, c1 and p mirror each other.
                                                ' lCurPos and txtPosition follow the new position,
                                                ' and the line is echoed to a connected device
                                                ' before leaving.
                                                Case Else  '*********************  This is for setting a MCode Variable *********************
                                                    CTLe(iSimActDoc).strReadSet_Var(False, TempVar, GetValResult.Value.ToString)
                                                    Select Case TempVar.ToLower
                                                        Case "c1", "p"  'current position update always reads back motor position
                                                            If CTLe(iSimActDoc).strReadSet_Var(True, "ee") = "1" Then
                                                                iDInVal = CLng(CSng(GetValResult.Value) / fEE_Ratio)
                                                                CTLe(iSimActDoc).strReadSet_Var(False, "c2", Format(iDInVal))
                                                                CTLe(iSimActDoc).strReadSet_Var(False, "p", Format(iDInVal))
                                                                lCurPos = iDInVal : txtPosition.Text = lCurPos.ToString
                                                            Else
                                                                CTLe(iSimActDoc).strReadSet_Var(False, "c1", Format(GetValResult.Value))
                                                                CTLe(iSimActDoc).strReadSet_Var(False, "p", Format(GetValResult.Value))
                                                                lCurPos = GetValResult.Value : txtPosition.Text = lCurPos.ToString
                                                            End If
                                                        Case "c2"
                                                            CTLe(iSimActDoc).strReadSet_Var(False, "c2", Format(GetValResult.Value))
                                                            If CTLe(iSimActDoc).strReadSet_Var(True, "ee") = "1" Then
                                                                iDInVal = CLng(CSng(GetValResult.Value) * fEE_Ratio)
                                                                CTLe(iSimActDoc).strReadSet_Var(False, "c1", Format(iDInVal))
                                                                CTLe(iSimActDoc).strReadSet_Var(False, "p", Format(iDInVal))
                                                                lCurPos = iDInVal : txtPosition.Text = lCurPos.ToString
                                                            End If
                                                    End Select
                                                    If tsbtnMotor.Checked Then
                                                        Send_To_ActiveComm(strProgramLine) : Get_Response()
                                                    End If
                                                    Exit While
                                            End Select
                                        End If
                                        iIndx = iIndx + 1 : iPtr = GetValResult.NewPtr : GetValResult = rsltGetValue(strProgramLine, iPtr)
                                    End While
                                End If  'End test of RHS List
                            End If
                        End With
                    ElseIf (MCodeSpecs.Table = 1) Or (MCodeSpecs.Table = 2) Then 'User Variable
                        ' A user variable takes the first value after its name, and the rest of
                        ' the line is not read.
                        TempVar = fdFoundField.Field.ToLower
                        GetValResult = rsltGetValue(strProgramLine, iPtr)
                        CTLe(iSimActDoc).strReadSet_Var(False, TempVar, GetValResult.Value.ToString)
                    End If 'Test for User Variable
                Else    'Not a Known M-code specifier (IV for example) or User Variable
                    ' After the error is raised, the closing block below runs as it does for any
                    ' other line.
                    Set_USER_Error("BAD_UVAR", "Unknown Label or User Variable")
                End If
            End With

        End If

        ' bImmediateModeCmd marks a line run outside the program; it is cleared here and the
        ' program position is left alone. Otherwise, unless the run has stopped, the highlight
        ' moves on.
        With CTLe(iSimActDoc)
            If bImmediateModeCmd Then
                bImmediateModeCmd = False
            ElseIf Not .bPgmStopped Then
                HighlightNextLine()
                If .iPgmCurLine > 0 Then
                    strProgramLine = strGetHighlightedline(.iPgmCurLine).Trim
                    ' Each pass highlights the next line and reads it again, skipping empty lines
                    ' and lines that start with a line feed or an apostrophe, so that
                    ' strProgramLine ends up holding the next line to run. Trim matters here:
                    ' without it, an indented comment would start with a space and would not be
                    ' skipped.
                    While (strProgramLine.Length = 0) Or (Mid(strProgramLine, 1, 1) = vbLf) Or (Mid(strProgramLine, 1, 1) = "'")
                        HighlightNextLine()
                        strProgramLine = strGetHighlightedline(.iPgmCurLine).Trim
                    End While
                End If
                ' Breakpoints are stored by line from index 0, so line n uses BP(n - 1), and these
                ' checks keep iPgmCurLine between 1 and BP.Length. An active breakpoint pauses the
                ' run, disables Pause, enables Step Into and stops the trip timer when tripping on
                ' time.
                If Not IsNothing(.BP) Then
                    If (.BP.Length > 0) And (.iPgmCurLine <= .BP.Length) And (.iPgmCurLine <> 0) Then
                        If Not IsNothing(.BP(.iPgmCurLine - 1)) Then
                            If .BP(.iPgmCurLine - 1).State = BPSTATE.BP_ACTIVE Then
                                .bPgmPaused = True : tsbtnPause.Enabled = False : tsbtnStepInto.Enabled = True
                                If bTripOnTime Then Trip_Tmr.Stop()
                            End If
                        End If
                    End If
                End If
            End If
        End With
    End Sub

End Class
