' Simulates point-to-point moves and constant-velocity slews for the active document's controller,
' reading and writing motion settings through strReadSet_Var on CTLe(iSimActDoc). Change_Position
' works out the peak speed, ramp and cruise figures for a move. It then either fills the shared
' StartUpModule plot arrays and starts MotionTmr to replay them, or passes the move to the active
' comm link. Plot_Slew checks speed with strASIC_Vel_Range and switch state with iMotion_OK, then
' drives Change_Velocity. Both may set bDirChg and pump Application.DoEvents until other code
' clears it, so a stop finishes before the new motion begins; errors are reported once, at the
' end, through Set_USER_Error.
Imports RTBEX.RichTextBoxEx
Partial Public Class frmSimulator
    Inherits System.Windows.Forms.Form

#Region "Module Variables"
#End Region

    ''' <summary>
    ''' Plans a move from the current position to lPosition by finding the peak speed and the accel,
    ''' cruise and decel distances and times. If the ramps no longer fit, it forces a stop and plans
    ''' again. It then charts the move into the StartUpModule position, velocity and time arrays for
    ''' MotionTmr, or hands it to the active comm link.
    ''' </summary>
    Private Sub Change_Position(ByVal lPosition As Double)

        Dim dVel As Double
        Dim lAD As Double
        Dim lDD As Double
        Dim iAJ As Integer
        Dim iDJ As Integer
        Dim bDecel As Boolean
        Dim bEE As Boolean
        Dim dX As Double
        Dim dY As Double
        Dim lDAJ As Integer
        Dim lDJ As Integer
        Dim simError As String = ""
        Dim simErrText As String = ""
        Dim dVM As Double
        Dim dVI As Double
        Dim dPosErr As Double
        Dim lv1 As Double
        Dim lv2 As Double
        Dim lv3 As Double
        Dim lv4 As Double
        Dim lDis1 As Double
        Dim lDis3 As Double
        Dim lT2 As Double
        Dim lT3 As Double
        Dim lT3_T1 As Double
        Dim dep3 As Double
        Dim tmp As Double
        Dim dSign As Double
        Dim iIndex1 As Integer
        Dim lTmp As Double
        Dim dT1 As Double
        Dim dT3 As Double
        Dim lX As Double
        Dim lY As Double
        Dim lAccRate As Double
        Dim lSimPos As Double
        Dim lDecelPos As Double
        Dim lV_Step As Double
        Dim lV_T1 As Double
        Dim lV_T2 As Double
        Dim lV_T3 As Double
        Dim iDF As Integer
        Dim MD As StartUpModule.MOTIONDATA

        MD = New StartUpModule.MOTIONDATA : bDecel = False
        bMoving = True
        With CTLe(iSimActDoc)
            '---Set up parameters
            lAD = Val(.strReadSet_Var(1, "a", "", True, "", ""))
            lDD = Val(.strReadSet_Var(1, "d", "", True, "", ""))
            dVI = Val(.strReadSet_Var(1, "vi", "", True, "", ""))
            dVM = Val(.strReadSet_Var(1, "vm", "", True, "", ""))

            '---Current Velocity
            dX = 0.0
            ' dPosErr holds the magnitude of the current velocity, despite its name; it is the
            ' starting speed for the ramp maths and is zeroed after a forced stop.
            dPosErr = Math.Abs(StartUpModule.lCurVel)
            dY = 0

            '---Variables used in S-Curve Calcs are taken from the AD/DD table
            If StartUpModule.bSCurves And (Doc_Win(iSimActDoc).Device = 2 Or Doc_Win(iSimActDoc).Device = 1 Or Doc_Win(iSimActDoc).Device = 4) Then
                ' With S-curves on and Device 1, 2 or 4, the at/aj and dt/dj settings shape the
                ' accel and decel tables; otherwise both tables are filled with the fixed
                ' arguments 1 and 0.
                iAJ = Val(.strReadSet_Var(1, "at", "", True, "", "")) : iDJ = Val(.strReadSet_Var(1, "aj", "", True, "", ""))
                Call Fill_SCurve_AD_Table(True, lAD, iAJ, iDJ)
                lDAJ = Val(.strReadSet_Var(1, "dt", "", True, "", "")) : lDJ = Val(.strReadSet_Var(1, "dj", "", True, "", ""))
                Call Fill_SCurve_AD_Table(False, lDD, lDAJ, lDJ)
            Else
                Call Fill_SCurve_AD_Table(True, lAD, 1, 0)
                Call Fill_SCurve_AD_Table(False, lDD, 1, 0)

            End If

            ' lT2 and lT3 are the accel and decel rates scaled by dAFactor and dDFactor; speed
            ' changes are divided by them to give ramp times.
            lT2 = lAD / StartUpModule.dAFactor : lT3 = lDD / StartUpModule.dDFactor

            lDis1 = 0.0 : lDis3 = 0.0 : dep3 = 0.0

            bEE = Val(.strReadSet_Var(1, "ee", "", True, "", "")) <> 0
            If bEE Then
                ' Example: ms 10 and el 100 give 2000/400 = 5; ms 2 and el 200 give 400/800 = 0.5,
                ' which sets the error and skips all motion below.
                StartUpModule.fEE_Ratio = (Val(.strReadSet_Var(1, "ms", "", True, "", "")) * 200) / (Val(.strReadSet_Var(1, "el", "", True, "", "")) * 4)
                If StartUpModule.fEE_Ratio < 2 Then
                    simError = "ILLEGAL_MTR_ENC"
                    simErrText = "The current MS and EL generate a Motor/Encoder Ratio < 2.0"
                End If
            End If

            If simError.Length = 0 Then
                .strReadSet_Var(0, "mp", "-1", True, "", "")
                ' Each pass rereads p, so after a forced stop the plan is rebuilt from where the
                ' axis came to rest.
                Do
                    StartUpModule.lCurPos = Val(.strReadSet_Var(1, "p", "", True, "", ""))

                    lY = lPosition - StartUpModule.lCurPos

                    ' With ee at -1 the distance is scaled into motor units and rounded; at ratio
                    ' 5 a distance of 100 becomes CLng(500.5) = 500.
                    If Val(.strReadSet_Var(1, "ee", "", True, "", "")) = -1 Then
                        '---if EE=-1 it takes a position error to move the motor
                        lY = CLng(lY * StartUpModule.fEE_Ratio + 0.5)
                    End If
                    dSign = 1
                    StartUpModule.iDIR = 1

                    lX = lY

                    ' The sign of the distance sets dSign and iDIR (negative gives -1 and 0),
                    ' while lX keeps the magnitude for all profile maths.
                    If lX < 0 Then
                        lX = lX * -1
                        dSign = -1
                        StartUpModule.iDIR = 0
                    End If

                    If dPosErr <= dVM Then
                        bDecel = False
                        '---Accelerate
                        dT1 = 1 / (2 * lAD) * StartUpModule.dAFactor
                        lAccRate = lT2
                    Else
                        '---Going too fast, we must slow down
                        bDecel = True
                        dT1 = 1 / (2 * lDD) * StartUpModule.dDFactor
                        lAccRate = lT3
                    End If

                    ' dT1 and dT3 are 1/(2·rate) terms with dT3 negated, so the next line solves
                    ' accel distance plus decel distance equal to lX for the peak speed; with both
                    ' factors 1, a = d = 1000, start speed 0, vi 0 and lX 10000 it gives
                    ' sqrt(10000/0.001) ≈ 3162.3, rounded to 3163.
                    dT3 = -(1 / (2 * lDD) * StartUpModule.dDFactor)

                    '---start calculations
                    dX = CLng(Math.Sqrt((lX + dT1 * dPosErr * dPosErr - dT3 * dVI * dVI) / (dT1 - dT3)) + 0.5)

                    ' vm caps the peak; in the example vm 2000 gives dX 2000, which leaves room
                    ' for a cruise section.
                    If dX > dVM Then dX = dVM
                    If dX <> dPosErr Then
                        .strReadSet_Var(0, "vc", "-1", True, "", "")
                    End If
                    dY = dX
                    dY = dY - dPosErr
                    If dY < 0 Then dY = dY * -1
                    dT1 = dY / lAccRate

                    ' The first ramp starts from vi when at rest, speeds up from the current speed
                    ' when the peak is higher, or slows to dX at rate lT3 otherwise; its distance
                    ' is v0·t ± rate·t²/2 rounded to whole counts, so in the example dT1 =
                    ' 2000/1000 = 2 and lDis1 = 1000·4/2 = 2000.
                    If dPosErr = 0.0 Then
                        dY = dX - dVI
                        dT1 = (dX - dVI) / lT2
                        lDis1 = CLng(CSng(dVI) * dT1 + CSng(lT2) * dT1 ^ 2 / 2)
                    ElseIf dX >= dPosErr Then
                        dY = dX - dPosErr
                        dT1 = CSng(dX - dPosErr) / CSng(lT2)
                        lDis1 = CLng(CSng(dPosErr) * dT1 + CSng(lT2) * dT1 ^ 2 / 2)
                    Else
                        dY = dX - dPosErr
                        dT1 = CSng(dPosErr - dX) / CSng(lT3)
                        lDis1 = CLng(CSng(dPosErr) * dT1 - CSng(lT3) * dT1 ^ 2 / 2)
                    End If

                    ' The final ramp runs from dX down to vi; in the example dT3 = 2 and lDis3 =
                    ' 2000.
                    dT3 = CSng(dX - dVI) / CSng(lT3)
                    lDis3 = CLng(CSng(dVI) * dT3 + CSng(lT3) * dT3 ^ 2 / 2)
                    ' The cruise distance is whatever the ramps leave, never below 0; in the
                    ' example 10000 − 4000 = 6000, so lT3_T1 = 3 and the total time tmp = 7.
                    dep3 = lX - (lDis3 + lDis1)
                    If dep3 < 0 Then dep3 = 0
                    lT3_T1 = dep3 / dX
                    tmp = lT3_T1 + dT3 + dT1

                    ' Ramps longer than the distance by more than 3 counts mean the axis cannot
                    ' stop in time from its current speed, so a stop is requested and the loop
                    ' pumps events until other code clears bDirChg, then plans again from rest.
                    If (lDis3 + lDis1) > lX + 3 Then
                        bDirChg = True
                        Call Change_Velocity(0)
                        While bDirChg
                            Application.DoEvents()
                        End While
                        dPosErr = 0
                        bDirChg = False
                    Else
                        Exit Do
                    End If
                Loop

                '----Mulitply with new DIR variable
                lDecelPos = lDis3 * dSign
                ' With encoder feedback the decel distance is converted back from motor units
                ' before it is subtracted from the target.
                If bEE Then lDecelPos = CLng(CSng(lDecelPos) / StartUpModule.fEE_Ratio)
                lDecelPos = lPosition - lDecelPos
                ' Signs are applied only after the loop, so the plot steps move toward the target
                ' while the planning used magnitudes.
                lDis1 = lDis1 * dSign : lDis3 = lDis3 * dSign : dep3 = dep3 * dSign : dY = dY * dSign

                .strReadSet_Var(0, "mv", "-1", True, "", "")

                '---Chart the Motor Movement Here
                If tsbtnSimulator.Checked Then
                    ' Nothing is charted and no timer starts unless a graph type is selected.
                    If cboGraphType.SelectedIndex >= 0 Then
                        ' Each phase is drawn as 256 equal steps, so per-step distance and time
                        ' are the phase totals divided by 256; lv4 spreads the total time over 768
                        ' points with a cruise or 512 without, giving 7/768 ≈ 0.0091 s in the
                        ' example.
                        lv1 = lDis1 / 256
                        lv2 = lDis3 / 256 : lv3 = dep3 / 256
                        If dep3 > 0 Then
                            lv4 = tmp / 768
                        Else
                            lv4 = tmp / 512
                        End If

                        lV_Step = dY / 256 : lV_T1 = dT1 / 256 : lV_T2 = lT3_T1 / 256
                        lV_T3 = dT3 / 256

                        ' A move from rest starts the plot at vi in the travel direction.
                        If StartUpModule.lCurVel = 0 Then
                            dVel = dVI * dSign
                        Else
                            dVel = StartUpModule.lCurVel
                        End If

                        '---lSimPos is used to Simulate the Feedback Circuitry
                        lSimPos = StartUpModule.lCurPos

                        '---Arrays must be blanked out ( reset ) prior to programming
                        StartUpModule.lVAxis = New Long(778) {} : StartUpModule.lPAxis = New Long(778) {} : StartUpModule.fTAxis = New Single(778) {}
                        ' Indices 0–255 hold accel, 256–511 hold cruise when dep3 is nonzero, then
                        ' come 256 decel points and one closing point, so the highest index
                        ' written is 768 (512 without cruise), inside the 779 slots.
                        Select Case cboGraphType.SelectedIndex

                            Case 0, 1   '---Normal Look, for those who likes the S-Looking Curves of a nice Accel Ramp and who could care less what it Stinks
                                lSimPos = StartUpModule.lCurPos
                                For iDF = 0 To 255
                                    lSimPos = lSimPos + lv1
                                    If bDecel = False Then
                                        ' Speed follows v² = v0² + 2·a·step, using the table entry
                                        ' for that step.
                                        dVel = Math.Sqrt(Math.Abs(dVel ^ 2) + 2 * StartUpModule.iATable(iDF) * Math.Abs(lv1)) * dSign
                                    Else
                                        dVel = Math.Sqrt(Math.Abs(dVel ^ 2) - 2 * StartUpModule.iDTable(iDF) * Math.Abs(lv1)) * dSign
                                    End If
                                    StartUpModule.lPAxis(iDF) = lSimPos : StartUpModule.lVAxis(iDF) = dVel : StartUpModule.fTAxis(iDF) = lV_T1
                                Next iDF
                                ' MotTmrMaxCt records the next free index after each phase; VB
                                ' evaluates a For upper bound once, so each later loop covers
                                ' exactly 256 indices.
                                StartUpModule.MotTmrMaxCt = iDF

                                '---Display the Cruising Trajectory
                                If dep3 <> 0 Then
                                    For iDF = iDF To StartUpModule.MotTmrMaxCt + 255
                                        lSimPos = lSimPos + lv3 : dVel = dX
                                        StartUpModule.lPAxis(iDF) = lSimPos : StartUpModule.lVAxis(iDF) = CLng(dVel) * dSign : StartUpModule.fTAxis(iDF) = lV_T2
                                    Next iDF
                                    StartUpModule.MotTmrMaxCt = iDF
                                End If
                                iIndex1 = 0
                                '---Display the Decel Ramp
                                For iDF = iDF To StartUpModule.MotTmrMaxCt + 255
                                    ' Once the next step would reach or pass the target in the
                                    ' travel direction, position is pinned to lPosition and speed
                                    ' to 0 for every remaining point.
                                    If (dSign = 1 And lSimPos + lv2 >= lPosition) Or (dSign = -1 And lSimPos + lv2 <= lPosition) Then
                                        lSimPos = lPosition : dVel = 0
                                    Else
                                        lSimPos = lSimPos + lv2
                                        ' lTmp keeps the square root real: a value of 0 or less
                                        ' drops speed to 0.
                                        lTmp = Math.Abs(dVel ^ 2) - 2 * StartUpModule.iDTable(iIndex1) * Math.Abs(lv2)
                                        If lTmp > 0 Then
                                            dVel = Math.Sqrt(lTmp) * dSign
                                        Else
                                            dVel = 0
                                        End If
                                    End If
                                    iIndex1 += 1
                                    StartUpModule.lPAxis(iDF) = lSimPos : StartUpModule.lVAxis(iDF) = dVel : StartUpModule.fTAxis(iDF) = lV_T3
                                Next iDF
                                StartUpModule.MotTmrMaxCt = iDF
                                ' The last decel point and the closing point are both forced to
                                ' zero speed.
                                StartUpModule.lVAxis(iDF - 1) = 0 : StartUpModule.lPAxis(iDF) = lSimPos : StartUpModule.lVAxis(iDF) = 0 : StartUpModule.fTAxis(iDF) = lV_T3

                            Case 2  '---Isosceles Graph

                                lSimPos = StartUpModule.lCurPos
                                iIndex1 = 0
                                For iDF = 0 To 255
                                    lSimPos = lSimPos + lv1
                                    If bDecel = False Then
                                        ' Here speed changes linearly, by the table rate times the
                                        ' step time, rather than from the distance covered.
                                        dVel = dVel + StartUpModule.iATable(iIndex1) * lV_T1 * dSign
                                    Else
                                        dVel = dVel - StartUpModule.iDTable(iIndex1) * lV_T1 * dSign
                                    End If
                                    iIndex1 += 1
                                    StartUpModule.lPAxis(iDF) = lSimPos : StartUpModule.lVAxis(iDF) = dVel : StartUpModule.fTAxis(iDF) = lV_T1
                                Next iDF
                                StartUpModule.MotTmrMaxCt = iDF
                                '---Display the Cruising Trajectory
                                If dep3 <> 0 Then
                                    For iDF = iDF To StartUpModule.MotTmrMaxCt + 255
                                        lSimPos = lSimPos + lv3 : dVel = dX * dSign
                                        StartUpModule.lPAxis(iDF) = lSimPos : StartUpModule.lVAxis(iDF) = dVel : StartUpModule.fTAxis(iDF) = lV_T2
                                    Next
                                    StartUpModule.MotTmrMaxCt = iDF
                                End If
                                iIndex1 = 0
                                '---Display the Decel Ramp
                                For iDF = iDF To StartUpModule.MotTmrMaxCt + 255
                                    lSimPos = lSimPos + lv2
                                    dVel = dVel - StartUpModule.iDTable(iIndex1) * lV_T3 * dSign
                                    iIndex1 += 1
                                    StartUpModule.lPAxis(iDF) = lSimPos : StartUpModule.lVAxis(iDF) = dVel : StartUpModule.fTAxis(iDF) = lV_T3
                                Next iDF
                                StartUpModule.MotTmrMaxCt = iDF
                                StartUpModule.lPAxis(iDF) = lSimPos : StartUpModule.lVAxis(iDF) = 0 : StartUpModule.fTAxis(iDF) = lV_T1

                            Case 3  '---Remember these equations from High School???  Velocity = dX/dT  and a(Acceleration)=dV/dT ???

                                iIndex1 = 0
                                For iDF = 0 To 255
                                    If bDecel = False Then
                                        ' Position advances by v·dt + a·dt²/2 and speed by a·dt
                                        ' for each step.
                                        lSimPos += (dVel * lV_T1) + (StartUpModule.iDTable(iIndex1) * lV_T1 ^ 2 / 2)
                                    Else
                                        lSimPos += (dVel * lV_T3) + (StartUpModule.iDTable(iIndex1) * lV_T3 ^ 2 / 2)
                                    End If

                                    If bDecel = False Then
                                        dVel = dVel + StartUpModule.iATable(iIndex1) * lV_T1 * dSign
                                    Else
                                        dVel = dVel - StartUpModule.iDTable(iIndex1) * lV_T3 * dSign
                                    End If
                                    iIndex1 += 1
                                    StartUpModule.lPAxis(iDF) = lSimPos : StartUpModule.lVAxis(iDF) = dVel : StartUpModule.fTAxis(iDF) = lV_T1
                                Next iDF
                                StartUpModule.MotTmrMaxCt = iDF

                                '---Display the Cruising Trajectory
                                If dep3 <> 0 Then
                                    For iDF = iDF To StartUpModule.MotTmrMaxCt + 255
                                        lSimPos = lSimPos + lv3
                                        StartUpModule.lPAxis(iDF) = lSimPos : StartUpModule.lVAxis(iDF) = dVel : StartUpModule.fTAxis(iDF) = lV_T2
                                    Next iDF
                                    StartUpModule.MotTmrMaxCt = iDF
                                End If
                                iIndex1 = 0
                                '---Display the Decel Ramp
                                For iDF = iDF To StartUpModule.MotTmrMaxCt + 255
                                    lSimPos += (dVel * lV_T3) + (StartUpModule.iDTable(iIndex1) * lV_T3 ^ 2 / 2)
                                    ' During decel, speed drops by a fixed lV_Step per point and
                                    ' is pinned to 0 at the target.
                                    dVel = dVel - lV_Step
                                    If (dSign = 1 And lSimPos >= lPosition) Or (dSign = -1 And lSimPos <= lPosition) Then
                                        lSimPos = CLng(lPosition) : dVel = 0
                                    End If
                                    iIndex1 += 1
                                    StartUpModule.lPAxis(iDF) = lSimPos : StartUpModule.lVAxis(iDF) = dVel : StartUpModule.fTAxis(iDF) = lV_T3
                                Next iDF
                                StartUpModule.MotTmrMaxCt = iDF

                                StartUpModule.lPAxis(iDF) = lPosition : StartUpModule.fTAxis(iDF) = lV_T3 : StartUpModule.lVAxis(iDF) = 0
                        End Select

                        '---Check for the Cases that will make the Timer to run to fast!!!
                        If lv4 < 0.001 Then lv4 = 0.001
                        ' lv4 has just been floored at 0.001 s, so Interval is at least 1 ms;
                        ' resetting MotTmrCtr starts playback at index 0.
                        StartUpModule.MotTmrCtr = 0 : MotionTmr.Interval = lv4 * 1000 : MotionTmr.Start()
                    End If
                Else
                    '---Third Party Move Command
                    Call Send_To_ActiveComm(strProgramLine)
                    ' strProgramLine has just been sent to the comm link, and the target is also
                    ' passed to Get_Plot_Motion_Data with MP False and code 10.
                    MD.MP = False : MD.POS = lPosition
                    Call Get_Plot_Motion_Data(10, MD)

                End If
            End If
        End With

        ' Errors are raised only here, after the With block has finished.
        If simError.Length > 0 Then
            Call Set_USER_Error(simError, simErrText, "")
        End If
    End Sub

    ''' <summary>
    ''' Returns "VM_VI_VEL" when |lVel| exceeds ms·10000 and an empty string otherwise; with ms 2
    ''' the limit is 20000, so -20001 fails and 20000 passes.
    ''' </summary>
    Private Function strASIC_Vel_Range(ByVal lVel As Double) As String
        'This function simulates the ASIC Velocity Range taking into account the MS
        Dim lMS As Double
        strASIC_Vel_Range = ""
        With CTLe(iSimActDoc)
            lMS = Val(.strReadSet_Var(1, "ms", "", True, "", ""))
            If Math.Abs(lVel) > lMS * 10000 Then
                strASIC_Vel_Range = "VM_VI_VEL"
            End If
        End With
    End Function

    'This motion is for constant velocity where the new Velocity is Set by the user
    Private Sub Plot_Slew(ByVal lVel As Double, ByVal bRpt As Boolean)
        ' Starts a slew at lVel. It rejects out-of-range speeds and takes the direction from the
        ' sign, then asks iMotion_OK about switches and converts to motor units under encoder
        ' feedback. When reversing while moving, it waits for a full stop before Change_Velocity
        ' applies the new speed.
        Dim strErr As String = ""
        Dim strErrText As String = ""
        Dim lVM As Double
        Dim lY As Double
        With CTLe(iSimActDoc)
            '---Check Velocity to make sure it is in a valid range
            lVM = CLng(Val(.strReadSet_Var(1, "vm", "", True, "", "")))
            strErr = strASIC_Vel_Range(lVel)
            If strErr.Length > 0 Then
                strErrText = "Trying to SL at a rate > 3000 RPM"
            Else
                iNewDir = 1
                lY = lVel
                If lVel < 0 Then
                    iNewDir = 0
                    lY = lY * -1
                Else
                    If lVel > 0 Then
                        iNewDir = 1
                    Else
                        ' A zero velocity keeps the current iDIR.
                        iNewDir = iDIR
                    End If
                End If
                bDirChg = False

                Dim ok As Integer = iMotion_OK(iNewDir)

                ' A zero-speed request goes ahead even when iMotion_OK reports a problem: code 3
                ' sets iDIR to 1, any other nonzero code sets it to 0, and ok is cleared.
                If lY = 0 And ok > 0 Then
                    If ok = 3 Then
                        iDIR = 1
                    Else
                        iDIR = 0
                    End If
                    ok = 0
                End If
                If ok = 0 Then

                    Dim bEE As Boolean
                    bEE = Val(.strReadSet_Var(1, "ee", "", True, "", "")) <> 0

                    If bEE Then
                        ' EE = 1, 3, or -1 so ratio required
                        fEE_Ratio = (Val(.strReadSet_Var(1, "ms", "", True, "", "")) * 200) / (Val(.strReadSet_Var(1, "el", "", True, "", "")) * 4)
                        If fEE_Ratio < 2 Then
                            strErr = "ILLEGAL_MTR_ENC"
                            strErrText = "The current MS and EL generate a Motor/Encoder Ratio < 2.0"
                        End If
                        ' The speed is scaled into motor units; at ratio 5, a slew of 1000 becomes
                        ' 5000.
                        lY = lY * fEE_Ratio
                    End If


                    If strErr.Length = 0 Then
                        .strReadSet_Var(0, "md", "sl", True, "", "")
                        '---Check to see if it is a Full DIR change, current VEL = 0
                        If StartUpModule.lCurVel = 0 Then
                            ' From rest the new direction is adopted at once, so the reversal test
                            ' below cannot trigger.
                            iDIR = iNewDir
                        End If
                        ' mv is compared as the string "0"; only a nonzero reading combined with a
                        ' new direction forces a stop first.
                        If .strReadSet_Var(1, "mv", "", True, "", "") <> "0" And iDIR <> iNewDir Then
                            'Dir Change and Non-Zero Vel
                            bDirChg = True
                            Call Change_Velocity(0)
                        End If
                        ' bDirChg was cleared at the start, so this wait only runs after a
                        ' reversal stop has been requested.
                        While bDirChg
                            Application.DoEvents()
                        End While
                        ' A program stop during the wait returns without setting a new speed or
                        ' reporting an error.
                        If .bPgmStopped Then Exit Sub
                        iDIR = iNewDir
                        Call Change_Velocity(lY)
                    End If
                Else
                    ' Code 5 means the stop switch; any other nonzero code is treated as the limit
                    ' switch on the requested side.
                    If ok = 5 Then
                        strErr = "MTN_STOPPED"
                        strErrText = "Stop Switch Active"
                    Else
                        If iNewDir = 0 Then
                            strErr = "LIMIT_M_STP"
                            strErrText = "Attempting to Slew into an active Minus Limit Switch"
                        Else
                            strErr = "LIMIT_P_STP"
                            strErrText = "Attempting to Slew into an active Plus Limit Switch"
                        End If
                    End If
                End If

            End If
            If strErr.Length > 0 Then
                Call Set_USER_Error(strErr, strErrText, "")
            End If
        End With
    End Sub
End Class 'frmSimulator
