Imports System.Windows.Forms.DataVisualization.Charting.DataPoint
Imports System.Windows.Forms.DataVisualization.Charting


Partial Public Class frmSimulator
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region
#Region " Declarations "

#End Region
#Region " Response and Program Functions "

    Private Sub Get_Response()

        Dim iErr As Integer

        With NT(iActiveCom).CTLt
            Dim strLocResp As String

            strLocResp = .strRunPgm_Response
            ' clear terminal response -- response processed here or caller doesn't care about response
            .strRunPgm_Response = ""
            If strLocResp.Length > 0 Then
                ' A "?" is treated as a possible error. The code is read with "pr er", logged,
                ' then cleared with "er = 0", and the reply to that is discarded.
                If InStr(strLocResp, "?") > 0 Then
                    'possible error
                    Send_To_ActiveComm("pr er")
                    strLocResp = .strRunPgm_Response
                    .strRunPgm_Response = ""
                    ' The code is the value after the first line feed. With no line feed, InStr
                    ' gives 0 and the whole reply is parsed. Example: "x" & LF & "12" gives 12.
                    iErr = Val(Mid(strLocResp, InStr(strLocResp, ChrW(10)) + 1))
                    ' The error is logged only when it differs from the latest entry, so the same
                    ' error seen on consecutive polls is recorded once.
                    If CTLe(iSimActDoc).ErLog(CTLe(iSimActDoc).iErCt).Er <> iErr Then
                        Set_USER_Error("", "", iErr.ToString)
                    End If
                    Send_To_ActiveComm("er = 0")
                    strLocResp = .strRunPgm_Response
                    .strRunPgm_Response = ""
                Else
                    strResponse = Mid(strLocResp, InStr(strLocResp, ChrW(10)) + 1)
                End If
            Else
                'no response
            End If
        End With   'NT.CTLt()

    End Sub

#End Region

#Region " Plot Data "

    Private Sub Plot_Home(ByVal lType As Long, ByVal strHM_Type As String)
        'If homing with hardware and motor not at home, have been on error and found home
        '   in wrong direction.

        Dim iHome_Shape As Integer
        Dim iLast_Loop As Integer
        Dim iMS As Integer
        Dim iOK As Integer

        Dim strErr As String = ""
        Dim strErrMsg As String = ""

        iHome_Type = lType

        With CTLe(iSimActDoc)
            .strReadSet_Var(False, "md", "", False, "", "")

            ' "hi" forces input shape 6 into both IOT(1) and INPT(1). Otherwise devices 1 and 2
            ' take the shape from INPT(1), and all others from IOT(1).
            If strHM_Type = "hi" Then  'high is normal pc sensor polarity
                iHome_Shape = 6
                IOT(1) = 6
                INPT(1) = 6
            Else
                If Doc_Win(iSimActDoc).Device = 1 Or Doc_Win(iSimActDoc).Device = 2 Then
                    iHome_Shape = INPT(1)
                Else
                    iHome_Shape = IOT(1)
                End If
            End If

            ' Shape 0 means no home switch. No homing state is set and only the error is raised.
            If iHome_Shape = 0 Then
                strErr = "NO_HOME_SW"
                strErrMsg = "Home switch not defined"
            Else
                'using input shape , set status and velocity
                iMS = Val(.strReadSet_Var(True, "i" + iHome_Shape.ToString, "", False, "", ""))

                'Test current state of home switch !
                'If switch already active we are homing the other edge with the motor
                'If switch is not active we are homing with sensor
                If iMS <> 0 Then 'home switch is already active !
                    iHoming_Status = 2
                    lHome_Vel = Val(.strReadSet_Var(True, "vi", "", False, "", ""))  'use initial velocity
                    ' Type 2 always homes LO. Type 3 goes LO only from an active switch, and type
                    ' 1 only from an inactive one. Every other case goes HI.
                    If iHome_Type = 2 Or iHome_Type = 3 Then
                        iHoming_Dir = LO
                    Else
                        iHoming_Dir = HI
                    End If
                    iHome_Edge = 2
                Else
                    iHoming_Status = 1
                    lHome_Vel = Val(.strReadSet_Var(True, "vm", "", False, "", "")) 'use maximum velocity
                    If iHome_Type = 2 Or iHome_Type = 1 Then
                        iHoming_Dir = LO
                    Else
                        iHoming_Dir = HI
                    End If
                    iHome_Edge = 1
                End If

                'see if motion OK in homing dir
                iOK = iMotion_OK(iHoming_Dir)

                If iOK <> 0 Then 'first check is a warning, second could be error
                    If iOK = 5 Then
                        lHome_Vel = 0
                        strErr = "MTN_STOPPED"
                        strErrMsg = "Motion Stopped by Stop Switch"
                    Else
                        ' iLast_Loop stays 0 unless read here. The stop branch below therefore
                        ' runs only when the first direction was blocked and lm is 3 or 6.
                        iLast_Loop = Val(.strReadSet_Var(True, "lm", "", False, "", ""))
                        If iLast_Loop = 1 Or iLast_Loop = 4 Then  ' hit other travel limit - try other direction
                            ' Status 1 or 2 becomes 17 or 18, so the reversal can happen only
                            ' once.
                            iHoming_Status = iHoming_Status + 16 'block from changing settings that way (1 and 2)
                            If iHoming_Dir = LO Then
                                iHoming_Dir = HI
                            Else
                                iHoming_Dir = LO
                            End If
                            iOK = iMotion_OK(iHoming_Dir)
                            If iOK <> 0 Then
                                lHome_Vel = 0
                                strErr = "HOME_LIMIT"
                                strErrMsg = "Went to both Limits and Home not found"
                            End If
                        Else  'stop by all other errors
                            lHome_Vel = 0
                            strErr = "HOME_LIMIT"
                            strErrMsg = "Went to both Limits and Home not found"
                        End If
                    End If  'iOK = 5
                End If  'iOK <> 0

                ' The velocity sign follows the homing direction. Example: vm = 2000 going LO
                ' slews at -2000. If vi or vm reads 0 while motion is allowed, there is no slew
                ' and no error.
                If lHome_Vel <> 0 Then
                    If iHoming_Dir = LO Then
                        lHome_Vel = lHome_Vel * -1
                    End If
                    Plot_Slew(lHome_Vel, False)
                ElseIf iLast_Loop = 3 Or iLast_Loop = 6 Then
                    ' reached homing error - be sure to stop scripts
                    If .iHighlightedLine > 0 Then
                        .Highlight_Line(.iHighlightedLine, False)
                    End If
                    .bPgmStepping = False
                    .bPgmRunning = False
                    ' Setting the current line to the editor's line count puts it past the last
                    ' line, and stopping both timers ends the run.
                    .iPgmCurLine = .rtbEditor.Lines.Length
                    RunPgmTmr.Stop()
                    MotionTmr.Stop()
                End If

            End If

            If strErr.Length > 0 Then
                Set_USER_Error(strErr, strErrMsg, "")
            End If

        End With
    End Sub

    Private Sub Get_Plot_Motion_Data(ByVal MC As Integer, ByVal CV As MOTIONDATA)
        'Mask controls which ones to check.  If Matches force result, else get more data
        'simulator - compare reply to current Var.  if different, update post status bar

        ' Compare incoming values to current values, if different, update variables and screen
        ' if data is not available (may be in last segment of deceleration), get new values until
        ' values come from same segment in both cases - this should guarantee that enough of the 
        ' current segment is left so both calculations are in synch - there should be at least 4 updates
        ' left in the segment before the vel changes.  Currently the rate of updating is ~6/segment.

        ' if we have established direction has changed then we will process the reply in Motion_Tmr
        ' for both sim and drive
        ' this routine should not do any direction change processing

        ' for simulation we go to the status screen and get the results - it uses 2-3 letter 
        ' descriptors where these delimeted by :
        ' result: r1:data,r2:data .....

        ' for an actual drive, the reply is just in data #order c - allow break on q disconnect
        ' reply is a numeric string with fields separated by commas.

        Dim strPgmLine As String = ""

        ' for reading editor variables
        Dim strReply As String
        Dim strMD As String = ""

        Dim OMD As MOTIONDATA  'for active motion data read from device
        OMD = New MOTIONDATA

        Dim bReadMtnData As Boolean = False

        With NT(iActiveCom).CTLt
            'First check if a response is pending.  If so process it and clear
            'else if buffer length >0 get response and process it.  It appears we
            'should not send another command until the last response is processed.
            ':::::::::::::::::::::::::::::::::::::::
            Get_Response()
            ' The loop repeats until a reply is accepted below or strResponse becomes empty.
            ' Get_Response leaves strResponse unchanged when there is no response or when the
            ' response holds "?".
            While strResponse.Length > 0  'catch up with response

                ' Each "" pair is one quote character, so the drive is asked to print a comma
                ' after every value. The parser below finds each field by its trailing comma.
                Send_To_ActiveComm("pr vc,"","",mv,"","",mp,"","",p,"","",v,"","",er,"",""")
                'get a reply and see if it has all the data
                Dim strLocResp As String = .strRunPgm_Response
                .strRunPgm_Response = ""

                'now find values for requested controls, save data in OMD if requested
                strReply = Mid(strLocResp, InStr(strLocResp, ChrW(10)) + 1)

                ' j doubles per field (1, 2, 4, 8, 16, 32), so a field's case number is the same
                ' bit MC uses to select it. A seventh comma-terminated field reaches Case Else and
                ' ends the scan.
                Dim j As Integer = 1
                Dim nStart As Integer = 1
                Dim nEnd As Integer = InStr(nStart, strReply, ",")
                While nEnd > 0 And Not bReadMtnData
                    strPgmLine = Mid(strReply, nStart, nEnd - nStart)
                    Select Case j
                        Case 1  'vc
                            ' An empty field leaves the flag as OMD was created. Any value other
                            ' than 0 makes it True.
                            If strPgmLine.Length > 0 Then
                                OMD.VC = True
                                If Val(strPgmLine) = 0.0 Then OMD.VC = False
                            End If

                        Case 2  'mv
                            If strPgmLine.Length > 0 Then
                                OMD.MV = True
                                If Val(strPgmLine) = 0.0 Then OMD.MV = False
                            End If

                        Case 4
                            If strPgmLine.Length > 0 Then
                                OMD.MP = True
                                If Val(strPgmLine) = 0.0 Then OMD.MP = False
                            End If

                        Case 8
                            OMD.POS = Val(strPgmLine)

                        Case 16
                            OMD.VEL = Val(strPgmLine)

                        Case 32
                            OMD.ER = Val(strPgmLine)

                        Case Else
                            bReadMtnData = True

                    End Select

                    j *= 2
                    nStart = nEnd + 1
                    nEnd = InStr(nStart, strReply, ",")
                End While

                ' Index 0 means no plot. Index 1 plots velocity against position, 2 velocity
                ' against time, and 3 position against time. Points go into the series numbered by
                ' the current direction iDIR.
                If cboGraphType.SelectedIndex > 0 Then
                    Select Case cboGraphType.SelectedIndex - 1
                        Case 0
                            Chart1.Series(iDIR).Points.AddXY(OMD.POS, OMD.VEL)
                            Chart1.ChartAreas(0).CursorX.Position = OMD.POS
                            Chart1.ChartAreas(0).CursorY.Position = OMD.VEL
                        Case 1
                            Chart1.Series(iDIR).Points.AddXY(fCurTime, OMD.VEL)
                            Chart1.ChartAreas(0).CursorX.Position = fCurTime
                            Chart1.ChartAreas(0).CursorY.Position = OMD.VEL
                        Case 2
                            Chart1.Series(iDIR).Points.AddXY(fCurTime, OMD.POS)
                            Chart1.ChartAreas(0).CursorX.Position = fCurTime
                            Chart1.ChartAreas(0).CursorY.Position = OMD.POS
                    End Select
                End If

                'at this point OMD is updated.  Compare it to CV and see if we should update CV
                bReadMtnData = False
                ' One masked field matching CV is enough, and POS only has to reach CV.POS, not
                ' equal it. A nonzero error code is accepted whatever MC holds. Example: MC = 24
                ' accepts when POS >= CV.POS or VEL = CV.VEL.
                If (MC And 1) = 1 And OMD.VC = CV.VC Then
                    bReadMtnData = True
                ElseIf (MC And 2) = 2 And OMD.MV = CV.MV Then
                    bReadMtnData = True
                ElseIf (MC And 4) = 4 And OMD.MP = CV.MP Then
                    bReadMtnData = True
                ElseIf (MC And 8) = 8 And OMD.POS >= CV.POS Then
                    bReadMtnData = True
                ElseIf (MC And 16) = 16 And OMD.VEL = CV.VEL Then
                    bReadMtnData = True
                ElseIf OMD.ER <> 0 Then
                    bReadMtnData = True
                End If

                If bReadMtnData Then

                    ' Request the current values because they can change between
                    'the time the motion data is generated and the time we receive 
                    'the Response.  They are used to determine when a change ocurs.

                    With CTLe(iSimActDoc)
                        ' The flags are written from CV, the state the poll waited for; position,
                        ' velocity and error from the drive's reply held in OMD.
                        .strReadSet_Var(False, "vc", Format(CV.VC, "0"), True, "", "")   'update vc
                        .strReadSet_Var(False, "mv", Format(CV.MV, "0"), True, "", "")   'update mv
                        .strReadSet_Var(False, "mp", Format(CV.MP, "0"), True, "", "")   'update mp
                        .strReadSet_Var(False, "p", Format(OMD.POS, "0"), True, "", "")   'update p
                        .strReadSet_Var(False, "v", Format(OMD.VEL, "0"), True, "", "")   'update v
                        .strReadSet_Var(False, "er", Format(OMD.ER, "0"), True, "", "")   'update er
                        strMD = .strReadSet_Var(True, "md", "", True, "", "").ToLower

                        'for runprogram motion display in drive mode (pc - your on pace)
                        If strMD = "mp" Then
                            bMoving = CV.MP
                        Else
                            bMoving = CV.MV
                        End If

                        lCurVel = OMD.VEL
                        lCurPos = OMD.POS
                        txtPosition.Text = lCurPos.ToString : txtVelocity.Text = lCurVel.ToString
                        Process_Outputs()

                    End With
                    Exit Sub
                Else
                    Get_Response()
                End If
            End While
        End With

    End Sub

#End Region

#Region " Motion Functions "

    Private Sub Send_To_ActiveComm(ByVal strComm As String)
        'Send command but do not look for response
        With NT(iActiveCom).CTLt
            ' A CR ends the command. Callers read strRunPgm_Response right after this returns, so
            ' the 50 ms delay is the only wait for the reply.
            .imsComm.Output = strComm + ChrW(13)
            .Delay_MSec(50)
        End With
    End Sub

#End Region

#Region " Screen and Menu Buttons "

    Friend Sub Fill_Program_Labels()
        '------------------------------------------------------------------------
        'Copies all of the labels from the selected program into the
        'Select Program combo.  This information cannot be used until a label
        'is selected and confirmed to be the correct one.
        '------------------------------------------------------------------------
        Dim iLabelNum As Integer
        Dim strLabel As String

        Dim iLast As Integer

        ' tsbtnsimulator_CheckedChanged skips SelectProgram while this is set.
        bLoadingPgmLbl = True
        tscboSelectProgram.Items.Clear()

        With CTLe(iSimActDoc)
            If IsNothing(CTLe(iSimActDoc).ProgUV) = False Then
                ' Cannot start at zero (label itself)
                If .ProgUV.Length > 1 Then
                    ' Item 0 is a placeholder, so combo index k is label ProgUV(k) and ProgUV(0)
                    ' is never listed. A ProgUV of length 1 gives "no labels".
                    tscboSelectProgram.Items.Add("start at label...")
                    iLast = UBound(.ProgUV)
                    For iLabelNum = 1 To iLast
                        strLabel = .ProgUV(iLabelNum).UV_Name
                        If .ProgUV(iLabelNum).UV_Comment.Length > 0 Then
                            strLabel = strLabel + " " + .ProgUV(iLabelNum).UV_Comment
                        End If
                        tscboSelectProgram.Items.Add(strLabel)
                    Next
                Else
                    tscboSelectProgram.Items.Add("no labels")
                End If
            Else
                tscboSelectProgram.Items.Add("no labels")
            End If
        End With

        tscboSelectProgram.SelectedIndex = 0
        bLoadingPgmLbl = False
    End Sub

    Private Sub tsbtnRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnRun.Click

        With CTLe(iSimActDoc)
            ' Clicking Run while already running does nothing. From a pause or a step it resumes
            ' without any reset.
            If .bPgmRunning And Not .bPgmPaused And Not .bPgmStepping Then Exit Sub

            If Not tsbtnMotor.Checked And Not tsbtnSimulator.Checked Then
                MDMsgBox("Please select where to send program. Drive or Simulator.", MsgBoxStyle.Exclamation, "Select Destination", False, "")
                Exit Sub
            End If

            .bPgmStopped = False

            ' Only a fresh start resets the result window, stack, error log and start line.
            If Not .bPgmRunning And Not .bPgmPaused And Not .bPgmStepping Then
                Init_Result_Window(tsbtnSimulator.Checked)

                If .iPgmCurLine <> 0 Then
                    .Highlight_Line(.iPgmCurLine, False)
                End If
                ' Devices 1, 5 and 6 get a 32-deep stack. Other devices keep the iStackMax already
                ' set.
                If Doc_Win(iSimActDoc).Device = 1 Then
                    .iStackMax = 32
                ElseIf Doc_Win(iSimActDoc).Device = 5 Or Doc_Win(iSimActDoc).Device = 6 Then
                    .iStackMax = 32
                End If

                iPushPopStack(False, True, False)  'clear stack so new program calls work
                ' ErLog gets one element (index 0) and iErCt is 0, so Get_Response can read
                ' ErLog(iErCt) before any error is logged.
                .ErLog = New ERROR_LOG(0) {}
                .iErCt = 0
                tsbtnErrorLog.Enabled = True

                If tscboSelectProgram.SelectedIndex > 0 Then
                    SelectProgram()
                    .Highlight_Line(.iPgmCurLine, True)
                Else
                    .iHighlightedLine = 0
                    If .iPgmCurLine <> 1 Then
                        HighlightNextLine()
                    End If
                End If
                .rtbEditor.ScrollToCaret()
                .bPgmHeld = False
            End If

            .bPgmPaused = False
            .bPgmStepping = False

            tsbtnPause.Enabled = True
            tsbtnStepInto.Enabled = False
            tsbtnStop.Enabled = True

            .bPgmRunning = True
            RunPgmTmr.Start()
            If bTripOnTime Then Trip_Tmr.Start()
        End With

    End Sub

    Private Sub tsbtnPause_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnPause.Click
        With CTLe(iSimActDoc)
            If .bPgmRunning Then
                .bPgmPaused = True
                .bPgmRunning = False
                .bPgmStepping = False
                tsbtnRun.Enabled = True
                tsbtnStepInto.Enabled = True
                tsbtnStop.Enabled = True
                If bTripOnTime Then Trip_Tmr.Stop()
            End If
        End With
    End Sub

    Private Sub tsbtnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnStop.Click
        Stop_Simulator()
    End Sub

    Private Sub Stop_Simulator()
        With CTLe(iSimActDoc)
            If NT(iActiveCom) IsNot Nothing Then NT(iActiveCom).CTLt.iInputMode = 1
            ' The timers stop before DoEvents so no further ticks run the program or motion while
            ' pending messages are processed.
            RunPgmTmr.Stop()
            MotionTmr.Stop()
            Trip_Tmr.Stop()
            Application.DoEvents()

            If .iHighlightedLine Then
                .Highlight_Line(.iHighlightedLine, False)
            End If

            tsbtnStop.Enabled = False
            tsbtnPause.Enabled = False
            tsbtnStepInto.Enabled = True
            tsbtnRun.Enabled = True

            ' bPgmStopped together with bDirChg = False lets a Plot_Move waiting on a direction
            ' change exit without starting its move.
            .bPgmStopped = True
            .bPgmPaused = False
            .bPgmStepping = False
            .bPgmRunning = False
            .bPgmHeld = False
            bTripOnTime = False

            bMoving = False
            txtVelocity.Text = "0"
            bDirChg = False
            Application.DoEvents()

            ' Motion and error variables are zeroed, but p is left as is, so the position survives
            ' a stop.
            .strReadSet_Var(False, "mv", "0", True, "", "")
            .strReadSet_Var(False, "vc", "0", True, "", "")
            .strReadSet_Var(False, "mp", "0", True, "", "")
            .strReadSet_Var(False, "v", "0", True, "", "")
            .strReadSet_Var(False, "er", "0", True, "", "")
            .strReadSet_Var(False, "as", "0", True, "", "")
            .strReadSet_Var(False, "te", "0", True, "", "")
            UpdateWatchList()
            Process_Outputs()

            lCurVel = 0
            Application.DoEvents()
            SelectProgram()  'pre highlight for confirmation
        End With
    End Sub

    Private Sub tsbtnStepInto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnStepInto.Click
        'Single step through program without doing subroutines.

        With CTLe(iSimActDoc)
            If .bPgmRunning And Not .bPgmPaused Then Exit Sub

            ' UBound is the last line index. Reaching it ends stepping and resets iPgmCurLine to
            ' 0.
            If .iPgmCurLine < UBound(.rtbEditor.Lines) Then
                'First step confirm program
                If Not .bPgmStepping And Not .bPgmRunning And Not .bPgmPaused Then
                    .ErLog = New ERROR_LOG(0) {}
                    .iErCt = 0
                    tsbtnErrorLog.Enabled = True
                    Init_Result_Window(tsbtnSimulator.Checked)
                    If .iPgmCurLine <> 1 Then HighlightNextLine()
                    If Doc_Win(iSimActDoc).Device = 1 Then
                        .iStackMax = 32
                    ElseIf Doc_Win(iSimActDoc).Device = 5 Or Doc_Win(iSimActDoc).Device = 6 Then
                        .iStackMax = 32
                    End If
                    iPushPopStack(False, True, False)  'clear stack so new program calls work
                    .bPgmPaused = False
                    .bPgmStepping = True
                    .bPgmRunning = False
                    .bPgmStopped = False
                    .bPgmHeld = False
                Else
                    'step into subroutines
                    .bPgmStepping = True
                    .bPgmRunning = False
                    .bPgmPaused = False
                    strProgramLine = strGetHighlightedline(.iPgmCurLine).Trim
                    ' Blank lines, lines starting with a line feed and comment lines starting with
                    ' ' are skipped, so each step executes one real line.
                    Do While strProgramLine.Length = 0 Or Mid(strProgramLine, 1, 1) = ChrW(10) Or Mid(strProgramLine, 1, 1) = "'"
                        txtErrorMsg.Text = ""
                        txtErrorMsg.ForeColor = Color.Black
                        HighlightNextLine()
                        strProgramLine = strGetHighlightedline(.iPgmCurLine).Trim
                    Loop

                    If tsbtnMotor.Checked Or tsbtnSimulator.Checked Then
                        Process_Program_Line(False)
                        UpdateWatchList()
                        Test_Inputs()
                        Process_Outputs()
                    Else
                        MDMsgBox("Please select Drive or Simulator.", MsgBoxStyle.Exclamation, "Select Destination", False, "")
                    End If

                    ' The program is left paused so Run resumes from this line instead of starting
                    ' fresh.
                    .bPgmPaused = True
                End If
                tsbtnPause.Enabled = False
                tsbtnStop.Enabled = True
            Else
                .Highlight_Line(.iHighlightedLine, False)
                .bPgmStepping = False
                .bPgmRunning = False
                .iPgmCurLine = 0
                tsbtnRun.Enabled = True
                tsbtnStop.Enabled = False
                tsbtnPause.Enabled = False
            End If
        End With
    End Sub

    Private Sub tsbtnsimulator_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnSimulator.CheckedChanged

        If tsbtnSimulator.Checked Then
            tscboSelectProgram.Enabled = True
            ' Unchecking the motor button runs its handler, which hides pnlPgmDisplay and disables
            ' the error log and stack viewer. The lines after this restore them, so they must stay
            ' below it.
            tsbtnMotor.Checked = False
            Init_Result_Window(True)
            gbProgramControl.Text = "Simulation Results"
            pnlPgmDisplay.Visible = True
            lblPosition.Visible = True
            lblVelocity.Visible = True
            tsbtnRun.Enabled = True
            tsbtnStepInto.Enabled = True
            tsbtnAddWatch.Enabled = True
            tsbtnErrorLog.Enabled = True
            tsbtnStackViewer.Enabled = True

            If Not bLoadingPgmLbl And tscboSelectProgram.SelectedIndex > 0 Then
                SelectProgram()
            End If
        Else
            tscboSelectProgram.Enabled = False
            lblPosition.Visible = False
            lblVelocity.Visible = False
            pnlPgmDisplay.Visible = False
            tsbtnRun.Enabled = False
            tsbtnStepInto.Enabled = False
            tsbtnAddWatch.Enabled = False
            tsbtnErrorLog.Enabled = False
            tsbtnStackViewer.Enabled = False
            With CTLe(iSimActDoc)
                If .iHighlightedLine > 0 Then
                    .Highlight_Line(.iHighlightedLine, False)
                End If
            End With
        End If

    End Sub

    Private Sub tsbtnmotor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnMotor.CheckedChanged
        If tsbtnMotor.Checked Then  'Communicate with the motor
            tsbtnStackViewer.Enabled = False
            If ANSI_Win(iActiveCom).Connected = False Then
                MDMsgBox("Comm Port Error: Port Not Open", MsgBoxStyle.Exclamation, "Comm Port", False, "")
                ' Unchecking re-enters this handler through the Else branch, which sets input mode
                ' 1.
                tsbtnMotor.Checked = False
                tsbtnErrorLog.Enabled = False
            Else
                ' Input mode 5 is kept only while the motor is checked. Unchecking it and
                ' Stop_Simulator both set 1. SIM is unchecked first, as SIM unchecks DRV; the lines
                ' after it restore what its handler disables.
                tsbtnSimulator.Checked = False
                NT(iActiveCom).CTLt.iInputMode = 5
                Init_Result_Window(False)
                gbProgramControl.Text = "Drive Results"
                pnlPgmDisplay.Visible = True
                tsbtnErrorLog.Enabled = True
                tscboSelectProgram.Enabled = True : tsbtnRun.Enabled = True : tsbtnStepInto.Enabled = True
                lblPosition.Visible = True : lblVelocity.Visible = True
            End If
        Else
            If NT(iActiveCom) IsNot Nothing Then NT(iActiveCom).CTLt.iInputMode = 1
            pnlPgmDisplay.Visible = False
            tsbtnErrorLog.Enabled = False
            tsbtnStackViewer.Enabled = False
        End If
    End Sub

#End Region

#Region " Plot Direction Change "

    Private Sub Plot_Move(ByVal lPosDist As Double, ByVal strMvType As String, ByVal bRpt As Boolean)
        Dim iK As Integer
        Dim iMoveDir As Integer

        Dim sngCurPos As Double
        Dim sngNewPos As Double

        Dim strErr As String = ""
        Dim strErrMsg As String = ""

        With CTLe(iSimActDoc)
            sngCurPos = Val(.strReadSet_Var(True, "P", "", True, "", ""))
            .strReadSet_Var(False, "md", strMvType, True, "", "")

            ' "mr" is relative. Any other type treats lPosDist as a target and turns it into a
            ' distance. Example: at 100, mr 50 gives 150 going HI, and absolute 40 gives a
            ' distance of -60 going LO.
            If strMvType = "mr" Then
                lPosDist = lPosDist
                sngNewPos = sngCurPos + lPosDist
            Else
                sngNewPos = lPosDist
                lPosDist = lPosDist - sngCurPos
            End If

            ' A zero distance counts as HI but then fails the position compare below, so no move
            ' happens and mp is left unchanged.
            iMoveDir = HI
            If lPosDist < 0 Then iMoveDir = LO

            ' move if new pos different then set mp=v=0

            If sngCurPos <> sngNewPos Then
                bFoundPos = False

                iK = iMotion_OK(iMoveDir)

                If iK = 0 Then

                    ' mp is set to -1 before motion starts and to 0 when the move is blocked.
                    .strReadSet_Var(False, "mp", "-1", True, "", "")
                    bDirChg = False
                    iNewDir = iMoveDir

                    Dim sngCurVel As Double = Val(.strReadSet_Var(True, "mv", "", True, "", ""))  'current velocity

                    ' same direction or both v=0
                    If sngCurVel <> 0 And iDIR <> iNewDir Then
                        bDirChg = True
                        Change_Velocity(0)
                    End If

                    ' Spins the message loop until bDirChg is cleared. Stop_Simulator clears it
                    ' and sets bPgmStopped, so the check below then ends the move instead of
                    ' starting it.
                    Do While bDirChg
                        Application.DoEvents()
                    Loop

                    'quit button was pushed
                    If .bPgmStopped Then Exit Sub

                    bReport = bRpt

                    Change_Position(sngNewPos)

                Else
                    .strReadSet_Var(False, "mp", "0", True, "", "")
                    If iK = 5 Then
                        strErr = "MTN_STOPPED"
                        strErrMsg = "Stop Switch Active"
                    Else
                        ' lm 3 or 6 ends the run: the timers stop and iPgmCurLine goes to 0. The
                        ' limit error is still raised below.
                        Dim iTST_MODE As Double = .strReadSet_Var(True, "lm", "", True, "", "")
                        If iTST_MODE = 3 Or iTST_MODE = 6 Then  'at limit error
                            RunPgmTmr.Stop()
                            MotionTmr.Stop()
                            tsbtnPause.Enabled = False
                            .bPgmPaused = False
                            If .iHighlightedLine <> 0 Then .Highlight_Line(.iHighlightedLine, False)
                            .bPgmStepping = False
                            .bPgmRunning = False
                            .iPgmCurLine = 0
                        End If

                        If iMoveDir = LO Then
                            strErr = "LIMIT_M_STP"
                            strErrMsg = "Attempting to Move into an active Minus Limit Switch"
                        Else
                            strErr = "LIMIT_P_STP"
                            strErrMsg = "Attempting to Move into an active Plus Limit Switch"
                        End If
                    End If
                End If

            End If
            If strErr.Length > 0 Then Set_USER_Error(strErr, strErrMsg, "")
        End With
    End Sub

#End Region

End Class
