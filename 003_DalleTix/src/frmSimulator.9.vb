' Simulates a controller's digital I/O on this form and runs the input-driven side of homing and
' motion stops. Clicking an input check box writes that input's variable into the active
' document's controller state (CTLe(iSimActDoc)), records its level in INPL/INPE, repacks the
' combined input word through Compute_Save_IN, and then passes the line and level to Test_Input.
' Test_Input matches the line against the slot table for the device type (INPT, or IOT for devices
' 5 and 6). A match can release a wait, advance the iHoming_Status state machine, jump the program
' on a trigger, or stop motion when a limit is hit. Process_Outputs works the other way, reading
' controller variables to set the output check boxes. The watch-list handlers keep
' Doc_Win(iSimActDoc).WatchList, a 1-based array counted by WatchCt, in step with the list view.
Partial Public Class frmSimulator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns which motion-stopping input is active: 5 if the box for the line in table slot 5 is
    ''' checked, else 2 for slot 2, else 3 for slot 3, else 0. For devices 5 and 6, Test_Input reads
    ''' these same IOT slots as REM, limit-out and limit-in.
    ''' </summary>
    Private Function iMotion_OK(ByVal iDir As Integer) As Integer
        Dim iInpt, iVal As Integer

        With CTLe(iSimActDoc)

            iVal = 0
            If Doc_Win(iSimActDoc).Device = 1 Or Doc_Win(iSimActDoc).Device = 4 Then
                ' A slot holding a line with no box in the Select below (0, 5, 6 and so on) leaves
                ' iVal at 0 for that slot.
                iInpt = INPT(5)
                Select Case iInpt
                    Case 1
                        If ckbI1.Checked Then iVal = 5
                    Case 2
                        If ckbI2.Checked Then iVal = 5
                    Case 3
                        If ckbI3.Checked Then iVal = 5
                    Case 4
                        If ckbI4.Checked Then iVal = 5
                End Select
                ' Slots are tried in the order 5, 2, 3 and the first checked one wins. If slots 5
                ' and 2 both name checked lines, the result is 5.
                If iVal = 0 Then
                    iInpt = INPT(2)
                    Select Case iInpt
                        Case 1
                            If ckbI1.Checked Then iVal = 2
                        Case 2
                            If ckbI2.Checked Then iVal = 2
                        Case 3
                            If ckbI3.Checked Then iVal = 2
                        Case 4
                            If ckbI4.Checked Then iVal = 2
                    End Select
                    If iVal = 0 Then
                        iInpt = INPT(3)
                        Select Case iInpt
                            Case 1
                                If ckbI1.Checked Then iVal = 3
                            Case 2
                                If ckbI2.Checked Then iVal = 3
                            Case 3
                                If ckbI3.Checked Then iVal = 3
                            Case 4
                                If ckbI4.Checked Then iVal = 3
                        End Select
                    End If
                End If
            Else
                iInpt = IOT(5)
                Select Case iInpt
                    Case 1
                        If ckbIO1.Checked Then iVal = 5
                    Case 2
                        If ckbIO2.Checked Then iVal = 5
                    Case 3
                        If ckbIO3.Checked Then iVal = 5
                    Case 4
                        If ckbIO4.Checked Then iVal = 5
                    Case 9
                        If ckbIO9.Checked Then iVal = 5
                    Case 10
                        If ckbIO10.Checked Then iVal = 5
                    Case 11
                        If ckbIO11.Checked Then iVal = 5
                    Case 12
                        If ckbIO12.Checked Then iVal = 5
                End Select
                If iVal = 0 Then
                    iInpt = IOT(2)
                    Select Case iInpt
                        Case 1
                            If ckbIO1.Checked Then iVal = 2
                        Case 2
                            If ckbIO2.Checked Then iVal = 2
                        Case 3
                            If ckbIO3.Checked Then iVal = 2
                        Case 4
                            If ckbIO4.Checked Then iVal = 2
                        Case 9
                            If ckbIO9.Checked Then iVal = 2
                        Case 10
                            If ckbIO10.Checked Then iVal = 2
                        Case 11
                            If ckbIO11.Checked Then iVal = 2
                        Case 12
                            If ckbIO12.Checked Then iVal = 2
                    End Select
                    If iVal = 0 Then
                        iInpt = IOT(3)
                        Select Case iInpt
                            Case 1
                                If ckbIO1.Checked Then iVal = 3
                            Case 2
                                If ckbIO2.Checked Then iVal = 3
                            Case 3
                                If ckbIO3.Checked Then iVal = 3
                            Case 4
                                If ckbIO4.Checked Then iVal = 3
                            Case 9
                                If ckbIO9.Checked Then iVal = 3
                            Case 10
                                If ckbIO10.Checked Then iVal = 3
                            Case 11
                                If ckbIO11.Checked Then iVal = 3
                            Case 12
                                If ckbIO12.Checked Then iVal = 3
                        End Select
                    End If
                End If
            End If

            ' The Test_Input caller treats 2 or 3 as a limit switch and any nonzero value as a
            ' reason to stop the motion timer.
            iMotion_OK = iVal

        End With

    End Function

    ''' <summary>
    ''' Handles inputs 1 to 4. It takes the line number and variable name from the box caption, sets
    ''' the variable and the INPL/INPE levels, then repacks the input word before Test_Input reacts
    ''' to the change.
    ''' </summary>
    Private Sub ckbI1_I4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbI1.Click, ckbI2.Click, ckbI3.Click, ckbI4.Click
        Dim iVal, iLine As Integer
        Dim bActive As Boolean

        iLine = Val(Mid(sender.text, 2, 1))
        bActive = sender.Checked

        Dim strVar As String
        Dim strVal As Integer
        ' The first two caption characters serve as the controller variable name.
        strVar = Mid(sender.text, 1, 2)
        If bActive Then
            strVal = 1
            iVal = 1
        Else
            strVal = 0
            iVal = 0
        End If

        ' Writes "1" or "0" into the named variable of the active document's controller.
        CTLe(iSimActDoc).strReadSet_Var(False, strVar, Format(strVal), True, "", "")

        ' In Visual Basic True converts to -1, so negating it stores 1 for checked and 0 for
        ' unchecked.
        INPL(iLine) = -bActive
        INPE(iLine) = iVal

        ' Compute_Save_IN reads INPL, so INPL must be set before this call for the packed "in"
        ' word to include this click.
        Compute_Save_IN()
        Test_Input(iLine, strVal)

    End Sub

    Private Sub ckIO1_4__9_12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbIO12.Click, ckbIO1.Click, ckbIO2.Click, ckbIO3.Click, ckbIO4.Click, ckbIO10.Click, ckbIO9.Click, ckbIO11.Click
        Dim iVal, iLine As Integer
        Dim bActive As Boolean

        ' Mid starts at the second character and Val stops at the first non-digit, so a caption
        ' such as "x10:..." yields 10 and "x3:..." yields 3.
        iLine = Val(Mid(sender.text, 2, 2 + InStr(sender.text, ":") - 1))
        bActive = sender.Checked

        Dim strVar As String
        Dim strVal As Integer
        ' The variable name is everything before the colon. If a caption has no colon, InStr
        ' returns 0 and Mid is asked for a length of -1.
        strVar = Mid(sender.text, 1, InStr(sender.text, ":") - 1)
        With IOS(iLine)
            ' Returns before any variable or level is written. A box on such a line changes only
            ' its own checked state.
            If .Type > 15 Then Exit Sub
        End With
        If bActive Then
            strVal = 1
            iVal = 1
        Else
            strVal = 0
            iVal = 0
        End If

        CTLe(iSimActDoc).strReadSet_Var(False, strVar, strVal.ToString, True, "", "")

        INPL(iLine) = -bActive
        INPE(iLine) = iVal

        Compute_Save_IN()
        Test_Input(iLine, strVal)
    End Sub


    Private Sub ckbI6_IO6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbI6.Click, ckbIO6.Click
        'Only one input, so no performance issue with just recomputing
        'Don't call Process_Program_Line(), which would incur a performance penalty

        Dim bActive As Boolean

        bActive = sender.Checked

        Dim iVal As Integer
        Dim strVar As Integer
        If bActive Then
            strVar = 1
            iVal = 1
        Else
            strVar = 0
            iVal = 0
        End If

        ' Input 6 always uses the fixed name "i6", whichever of the two boxes was clicked, and is
        ' packed as bit 5, or as bit 8 on devices 5 and 6, whose bits 4 to 7 are inputs 9 to 12.
        CTLe(iSimActDoc).strReadSet_Var(False, "i6", Format(strVar, ""), True, "", "")

        ' Keeps INPL(6)/INPE(6) in step with the variable, as the other input handlers do, so the
        ' packed word and Test_Input see the new level.
        INPL(6) = -bActive
        INPE(6) = iVal


        Compute_Save_IN()
        Test_Input(6, strVar)

    End Sub

    ''' <summary>
    ''' Rebuilds the packed input word from the INPL levels (0 or 1) for the active document's
    ''' device and stores it in "in". For devices 5 and 6 it also stores the low and high nibbles in
    ''' "il" and "ih". Other devices write nothing, but the watch list is refreshed in every case.
    ''' </summary>
    Private Sub Compute_Save_IN()
        Dim i, iHex As Integer

        With Doc_Win(iSimActDoc)
            Select Case .Device
                Case 5, 6       'd5094
                    For i = 1 To 4
                        ' Inputs 1 to 4 take bits 0 to 3. With inputs 1 and 3 high, the sum so far
                        ' is 1 + 4 = 5.
                        iHex = iHex + CInt(INPL(i) * 2 ^ (i - 1))
                    Next i
                    iHex = iHex + CInt(INPL(6) * 2 ^ 8)
                    For i = 9 To 12
                        iHex = iHex + CInt(INPL(i) * 2 ^ (i - 5))
                    Next i
                    ' With inputs 1, 6 and 9 high, "in" is 1 + 256 + 16 = 273.
                    CTLe(iSimActDoc).strReadSet_Var(False, "in", Format(iHex), True, "", "")
                    ' Keeps bits 0 to 3, which are inputs 1 to 4. For 273 this gives 1.
                    CTLe(iSimActDoc).strReadSet_Var(False, "il", Format(iHex And 15), True, "", "")
                    ' Bits 4 to 7 hold inputs 9 to 12, and input 6 at bit 8 is left out. For 273
                    ' this gives (273 And 240) / 16 = 1.
                    CTLe(iSimActDoc).strReadSet_Var(False, "ih", Format((iHex And 240) / 16), True, "", "")
                Case 1, 2, 4    'd5064, d5111, d5104
                    For i = 1 To 4
                        iHex = iHex + CInt(INPL(i) * 2 ^ (i - 1))
                    Next i
                    ' With inputs 1, 3 and 6 high on device 1, "in" becomes 5 + 32 = 37.
                    iHex = iHex + CInt(INPL(6) * 2 ^ 5)
                    CTLe(iSimActDoc).strReadSet_Var(False, "in", Format(iHex), True, "", "")
            End Select
        End With

        'call a subroutine to update the watch list
        UpdateWatchList()

    End Sub


    ''' <summary>
    ''' Reacts to one input line changing to level iLvl by comparing the line with the slot numbers
    ''' the device assigns to the LMT, REM, FES and HOM inputs and to the in and out limits.
    ''' Depending on the match, it releases a wait, steps homing, takes a trigger jump, or stops
    ''' motion.
    ''' </summary>
    Private Sub Test_Input(ByVal iLine As Integer, ByVal iLvl As Integer)
        Dim iLMT, iHOM, iFES, iREM, iLimIn, iLimOut, iTmp, iDeviceNum As Integer
        Dim bVal As Boolean
        Dim mResult As MCode_VAR
        With CTLe(iSimActDoc)

            ' Devices 5 and 6 read the IOT slots and devices 1 and 2 read INPT. For any other
            ' device all six stay 0, so they match no line.
            Select Case Doc_Win(iSimActDoc).Device
                Case 5, 6 'D5094
                    iLMT = IOT(4)
                    iREM = IOT(5)
                    iFES = IOT(6)
                    iHOM = IOT(1)
                    iLimOut = IOT(2)
                    iLimIn = IOT(3)
                Case 1, 2 'D5064, D5111
                    iLMT = INPT(4)
                    iREM = INPT(5)
                    iFES = INPT(6)
                    iHOM = INPT(1)
                    iLimOut = INPT(2)
                    iLimIn = INPT(3)
            End Select

            ' Level 1 is a rising input. Any other level is handled by the branch further down.
            If iLvl = 1 Then
                If iLMT = iLine Then
                    StartUpModule.bWaiting = False
                ElseIf iREM = iLine Then
                    StartUpModule.bWaiting = False
                ElseIf iFES = iLine Then
                    StartUpModule.bWaiting = False
                ElseIf iHOM = iLine And Not bWaiting And iHoming_Status <> 0 Then
                    Change_Velocity(0)
                    bWaiting = True
                    ' Pumps window messages until the controller reports "v" as "0". bWaiting is
                    ' held True meanwhile so that a home input arriving during DoEvents does not
                    ' re-enter this branch.
                    Do Until .strReadSet_Var(True, "v", "", False, "", "") = "0" : Application.DoEvents() : Loop
                    bWaiting = False
                    ' A low nibble of 1 marks the first homing phase. Other phases only stop here.
                    If (iHoming_Status And 15) = 1 Then         'wait for iHoming_Dir profile to stop, then set new conditions
                        iHoming_Status = iHoming_Status + 2
                        Select Case iHome_Type
                            Case 2, 3       'are 2 and 3 wrong? should be 1,4? NO - motion motor dir in => rev, out => fwd
                                iHoming_Dir = 0
                            Case 1, 4
                                iHoming_Dir = 1
                        End Select
                        ' The velocity comes from "vi" and is negated for direction 0. A "vi" of
                        ' 500 with iHome_Type 2 slews at -500.
                        lHome_Vel = Val(.strReadSet_Var(True, "vi", "", False, "", ""))
                        iHome_Edge = 2
                        ' Keeps the upper flag bits and sets the low nibble to 2. For example 0x31
                        ' becomes 0x32, so the falling-edge branch below recognises this phase.
                        iHoming_Status = (iHoming_Status And 240) + 2
                        If iHoming_Dir = 0 Then lHome_Vel = lHome_Vel * -1          'set + or - sensing for in or out

                        Plot_Slew(lHome_Vel, False)
                    End If
                Else
                    ' Bit 0 of "te" marks a trigger as armed. "ti" holds its input line in VAL and
                    ' the program line to jump to in VAL2.
                    If (Val(.strReadSet_Var(True, "te", "", False, "", "")) And 1) > 0 Then
                        mResult = .mcRead_MCodeVar("ti")
                        iTmp = mResult.VAL2

                        If mResult.VAL = iLine Then
                            INPE(iLine) = 0                             'no gradual loss of SDONE..., just cancel it
                            mResult = .mcRead_MCodeVar("te")
                            ' The mask keeps bits 1 to 7. A "te" of 5 is written back as 4.
                            iDeviceNum = CInt(Val(mResult.VAL)) And &HFE      'clear the SDONE bit from T0E
                            .strReadSet_Var(False, "te", iDeviceNum.ToString, False, "", "")
                            ' The jump to the saved line happens only when iPushPopStack returns
                            ' 0.
                            If iPushPopStack(True, False, False) = 0 Then .iPgmCurLine = iTmp
                        End If
                    Else        'check for slew to =0 if iDir = dir
                        ' A nonzero result means the box for a REM or limit slot is checked, so
                        ' the motion timer is stopped whichever line changed.
                        iDeviceNum = iMotion_OK(iDIR)       'iDIR is set by Process_Motor_Mode
                        If iDeviceNum <> 0 Then             'use motionstop to cancel motion system
                            MotionTmr.Stop()         'turn off motion system
                            bMoving = False
                            ' Only the limit on the side being travelled counts as home: the in
                            ' limit for direction 0, otherwise the out limit.
                            If iDeviceNum = 3 Or iDeviceNum = 2 Then            'proper limit switch came on
                                bVal = False
                                If iDIR = 0 Then
                                    If iLimIn = iLine Then bVal = True
                                ElseIf iLimOut = iLine Then
                                    bVal = True
                                End If
                                iDeviceNum = Val(.strReadSet_Var(True, "lm", "", True, "", ""))
                                ' When "lm" is 3 or 6, the program run ends at the limit and the
                                ' homing state is left alone.
                                If iDeviceNum = 3 Or iDeviceNum = 6 Then
                                    .bPgmRunning = False
                                    RunPgmTmr.Stop()
                                Else
                                    If bVal Then                        'home is reached
                                        If iHoming_Status <> 0 Then     'homing is happening
                                            ' If bits 4 and 5 are clear and bit 6 is clear, the
                                            ' first limit reached reverses homing. For example,
                                            ' 0x02 becomes 0x12 and then 0x92 with the direction
                                            ' flipped. Once bit 4 or 5 is set, a later limit only
                                            ' sets bit 7.
                                            If (iHoming_Status And 48) < &H10 Then
                                                If (iHoming_Status And 64) = 0 Then
                                                    iHoming_Status += 16
                                                    iHoming_Status = iHoming_Status Or &H80
                                                    iHoming_Dir = iHoming_Dir Xor 1
                                                End If
                                            Else
                                                iHoming_Status = iHoming_Status Or &H80     'set done_flag
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Else                                        'emerg home
                ' Falling-edge handling. FES releases the wait. HOM ends homing only in the phase
                ' with low nibble 2, which was set on the rising edge.
                If iFES = iLine Then
                    StartUpModule.bWaiting = False
                ElseIf iHOM = iLine And Not bWaiting And (iHoming_Status And 15) = 2 Then       'slew to 0, then set homing parms.
                    Plot_Slew(0, False)
                    bWaiting = True
                    Do Until .strReadSet_Var(True, "v", "", False, "", "") = "0" : Application.DoEvents() : Loop        'we are guaranteed to receive the zero slew
                    bWaiting = False
                    ' Clearing the whole word also clears the flag bits set by the limit logic.
                    iHoming_Status = 0                  'homing completed
                End If
            End If

        End With
    End Sub

    Private Sub Test_Inputs()
        Dim iVal, i As Integer
        With Doc_Win(iSimActDoc)

            Select Case .Device
                Case 1, 4 'd5064, d5104
                    For i = 1 To 6
                        iVal = INPL(i)
                        Test_Input(i, iVal)
                    Next
                Case 5, 6 ' d5094
                    For i = 1 To 12
                        iVal = INPL(i)
                        Test_Input(i, iVal)
                    Next
            End Select


        End With

    End Sub


    ''' <summary>
    ''' Shows the controller's output state on the output boxes. Each output number is looked up in
    ''' table slots 17 to 31 (OTPT, or IOT on devices 5 and 6). The slot offset chooses which
    ''' controller variable drives the box.
    ''' </summary>
    Private Sub Process_Outputs()
        Dim iVal, PntNum, iTmp, iDK, iState As Integer
        Dim bChk, bOut As Boolean

        With CTLe(iSimActDoc)

            Select Case Doc_Win(iSimActDoc).Device
                Case 1, 4 'd5064, d5104
                    ' Outputs 1 to 3 map to ckbO1 to ckbO3.
                    For iTmp = 1 To 3
                        bChk = False
                        ' The box is set on every iteration once a match has set bChk. If several
                        ' slots hold the same output number, the last matching slot decides the
                        ' value.
                        For iDK = 17 To 31
                            If OTPT(iDK) = iTmp Then
                                ' Offset 0 follows "mv", 1 "ef", 3 "vc", 6 "mp", and 12 decodes
                                ' "ao". Matches at other offsets update the box with the bOut
                                ' value left from an earlier check.
                                Select Case iDK - 17
                                    Case 0
                                        bChk = True
                                        bOut = Val(.strReadSet_Var(True, "mv", "", False, "", "")) <> 0
                                    Case 1
                                        bChk = True
                                        bOut = Val(.strReadSet_Var(True, "ef", "", False, "", "")) <> 0
                                    Case 3
                                        bChk = True
                                        bOut = Val(.strReadSet_Var(True, "vc", "", False, "", "")) <> 0
                                    Case 6
                                        bChk = True
                                        bOut = Val(.strReadSet_Var(True, "mp", "", False, "", "")) <> 0
                                    Case 12
                                        bChk = True
                                        'decompose ao to specific types
                                        iVal = CInt(.strReadSet_Var(True, "ao", "", False, "", ""))
                                        ' Bits are tested from 0 upward and each of bits 0, 12 and
                                        ' 15 overwrites bOut. An "ao" of 32769 (bits 0 and 15)
                                        ' ends up following "mv". If none of these bits is set,
                                        ' bOut keeps its previous value.
                                        For PntNum = 0 To 15
                                            If iVal And CInt(2 ^ PntNum) Then
                                                Select Case PntNum
                                                    Case 0 '							mv_
                                                        bOut = Val(.strReadSet_Var(True, "ef", "", False, "", "")) <> 0
                                                    Case 12                                                              'internal only - no motion mode change
                                                        bOut = Val(.strReadSet_Var(True, "de", "", False, "", "")) = 0
                                                    Case 15 '							done
                                                        bOut = Val(.strReadSet_Var(True, "mv", "", False, "", "")) <> 0
                                                End Select
                                            End If
                                        Next
                                End Select
                            End If

                            If bChk Then
                                If bOut = False Then
                                    ' CheckState 0 is Unchecked and 2 is Indeterminate, so an
                                    ' active output shows as indeterminate, not checked.
                                    iState = 0
                                Else : iState = 2
                                End If
                                Select Case iTmp
                                    Case 1
                                        ckbO1.CheckState = iState
                                    Case 2
                                        ckbO2.CheckState = iState
                                    Case 3
                                        ckbO3.CheckState = iState
                                End Select
                            End If

                        Next
                    Next

                Case 5, 6 'd5094
                    For iTmp = 1 To 12
                        Select Case iTmp
                            Case 1, 2, 3, 4, 9, 10, 11, 12
                                bChk = False
                                For iDK = 17 To 31
                                    If IOT(iDK) = iTmp Then
                                        Select Case iDK - 17
                                            Case 0
                                                bChk = True
                                                bOut = Val(.strReadSet_Var(True, "mv", "", False, "", "")) <> 0
                                            Case 1
                                                bChk = True
                                                bOut = Val(.strReadSet_Var(True, "ef", "", False, "", "")) <> 0
                                            Case 3
                                                bChk = True
                                                bOut = Val(.strReadSet_Var(True, "vc", "", False, "", "")) <> 0
                                            Case 6
                                                bChk = True
                                                bOut = Val(.strReadSet_Var(True, "mp", "", False, "", "")) <> 0
                                            Case 12
                                                bChk = True
                                                'decompose ao to specific types
                                                iVal = CInt(.strReadSet_Var(True, "ao", "", False, "", ""))
                                                For PntNum = 0 To 15
                                                    If iVal And CInt(2 ^ PntNum) Then
                                                        Select Case PntNum
                                                            Case 0 '							mv_
                                                                bOut = Val(.strReadSet_Var(True, "ef", "", False, "", "")) <> 0
                                                            Case 12                                                              'internal only - no motion mode change
                                                                bOut = Val(.strReadSet_Var(True, "de", "", False, "", "")) = 0
                                                            Case 15 '							done
                                                                bOut = Val(.strReadSet_Var(True, "mv", "", False, "", "")) <> 0
                                                        End Select
                                                    End If
                                                Next
                                        End Select
                                    End If

                                    If bChk Then
                                        If bOut = False Then
                                            iState = 0
                                        Else : iState = 2
                                        End If
                                        Select Case iTmp
                                            Case 1
                                                ckbIO1.CheckState = iState
                                            Case 2
                                                ckbIO2.CheckState = iState
                                            Case 3
                                                ckbIO3.CheckState = iState
                                            Case 4
                                                ckbIO4.CheckState = iState
                                            Case 9
                                                ckbIO9.CheckState = iState
                                            Case 10
                                                ckbIO10.CheckState = iState
                                            Case 11
                                                ckbIO11.CheckState = iState
                                            Case 12
                                                ckbIO12.CheckState = iState
                                        End Select
                                    End If

                                Next
                        End Select
                    Next

            End Select

        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the watch list without every entry named like the first selected item. Entries with
    ''' a duplicate name are all removed. From A, B, A with A selected, WatchCt becomes 1 and the
    ''' list holds B at index 1.
    ''' </summary>
    Private Sub delwatch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles delwatch.Click
        Dim i, iCt As Integer
        Dim WatchArray() As WATCH

        With lvWatchList.SelectedItems
            If .Count > 0 Then              'we found something
                With Doc_Win(iSimActDoc)
                    ' The old count is saved because WatchCt is reset and then recounted as
                    ' entries are kept.
                    iCt = .WatchCt      'save the number of watch list items
                    .WatchCt = 0
                    ' Index 0 is allocated but never filled, matching the 1-based layout of
                    ' WatchList.
                    ReDim WatchArray(.WatchCt)
                    For i = 1 To iCt
                        If lvWatchList.SelectedItems(0).Text <> .WatchList(i).Name Then ' add it to the temp array
                            .WatchCt += 1
                            ReDim Preserve WatchArray(.WatchCt)
                            WatchArray(.WatchCt) = New WATCH
                            WatchArray(.WatchCt).Name = .WatchList(i).Name
                            WatchArray(.WatchCt).Value = .WatchList(i).Value
                            WatchArray(.WatchCt).EditWin = .WatchList(i).EditWin
                        End If
                    Next
                    ReDim .WatchList(.WatchCt)
                    .WatchList = WatchArray
                    ' Repaints the list view from the rebuilt array.
                    FillWatchWindow()
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' Adds a watch only when the dialog returns OK and strNewWatch is not empty.
    ''' </summary>
    Private Sub addwatch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles addwatch.Click
        If frmAddWatch.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            If strNewWatch.Length > 0 Then      'update the string array
                AddToWatchArray(strNewWatch)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames a watch after an in-place label edit and writes the displayed value into the newly
    ''' named variable.
    ''' </summary>
    Private Sub lvWatchList_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lvWatchList.AfterLabelEdit
        Dim iListNum As Integer
        Dim strVarName As String

        With lvWatchList.SelectedIndices
            With CTLe(iSimActDoc)
                ' Label is Nothing when the edit ends with no change, and then nothing happens.
                If Not IsNothing(e.Label) Then            'set to variable
                    strVarName = e.Label.ToUpper    'set all to upper case
                    iListNum = lvWatchList.SelectedIndices(0)                     'check to see if variable exists
                    ' A read result of "Error" means the variable does not exist. Cancelling the
                    ' edit restores the old label.
                    If .strReadSet_Var(True, strVarName, "", False, "", "") = "Error" Then
                        MDMsgBox("Variable Not Defined", MsgBoxStyle.Exclamation, "Watch List Error", False, "")        'variable not defined
                        e.CancelEdit = True
                    Else                                                            'yes, so go on
                        ' List view indices start at 0 and WatchList starts at 1, hence the +1.
                        Doc_Win(iSimActDoc).WatchList(iListNum + 1).Name = strVarName
                        .strReadSet_Var(False, strVarName, lvWatchList.Items(iListNum).SubItems(1).Text, False, "", "")
                    End If
                End If
            End With
        End With

    End Sub

    ''' <summary>
    ''' Opens the watch editor on the first selected item and, if a change is confirmed, applies it
    ''' as a NAME=VALUE console command.
    ''' </summary>
    Private Sub lvWatchList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvWatchList.DoubleClick
        Dim l As Windows.Forms.DialogResult

        With lvWatchList.SelectedItems

            wWatchEdit.Name = .Item(0).Text
            wWatchEdit.Value = .Item(0).SubItems(1).Text
            ' The dialog sets EditWin to 1 to signal a change. OK with EditWin still 0 leaves
            ' everything as it was.
            wWatchEdit.EditWin = 0        'used as a return value
            l = frmWatchEdit.ShowDialog(Me)
            If l = System.Windows.Forms.DialogResult.OK Then
                If wWatchEdit.EditWin = 1 Then
                    .Item(0).Text = wWatchEdit.Name
                    .Item(0).SubItems(1).Text = wWatchEdit.Value
                    ' The edited pair is run as an assignment statement, for example "X=5".
                    strProgramLine = wWatchEdit.Name & "=" & wWatchEdit.Value
                    bImmediateModeCmd = True : Process_Program_Line(True)   'run once, as a console command: the program stays on its line
                    UpdateWatchList()
                End If

            End If
        End With
    End Sub
End Class
