Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class frmSimulator
    Inherits System.Windows.Forms.Form

#Region "Motion Simulation"
    ''' <summary>
    ''' Starts a move from lCurVel to lVelocity. In simulator mode it fills the position, velocity
    ''' and time tables and starts MotionTmr to play them. Otherwise it sends a command to the
    ''' controller.
    ''' </summary>
    Private Sub Change_Velocity(ByVal lVelocity As Double)
        Dim iMS As New StartUpModule.MOTIONDATA
        Dim lAccel As Double
        Dim lDecel As Double
        Dim dv_a As Double
        Dim dv_d As Double
        Dim bOverShoot As Boolean
        Dim iIncr As Integer                        ' Increment for antiderivative.
        Dim iAT As Integer
        Dim iDT As Integer
        Dim lVelocity2 As Double
        Dim lDelV As Double
        Dim TaxisVal As Single
        Dim impulse As Double
        Dim iFactor As Double                       ' Used to set direction of impulse.
        Dim fCurPos As Double                       ' Current position used in simulation.
        Dim fCurVel As Double                       ' Current velocity used in simulation.
        Dim dPosDelta As Double                     ' Position increment for each time increment.
        Dim iTickCount As Integer                   ' Tick count used to fill arrays.
        Dim t As Double                             ' Time period for current step (accel or decel).
        Dim bNoDecel As Boolean                     ' Flag to indicate NO deceleration phase is necessary.
        Dim iAProfile As Integer                    ' Acceleration profile code for units.
        Dim iDProfile As Integer                    ' Deceleration profile code for units.
        Dim iCb As Integer                          ' Loop counter.
        Dim param As Double
        Dim iDijTot As Integer                      ' Total number of incremental steps used to create S-curves.
        Dim iAITot As Integer                       ' Total number of incremental steps used to create S-curves.
        Dim iAtPrime As Integer                     ' Prime AT straight line segment of S-curve.
        Dim iDtPrime As Integer                     ' Prime DT straight line segment of S-curve.

        Dim dDelY As Double
        Dim ctlEditor As userctlEditor

        iTickCount = 0
        bOverShoot = False

        With CTLe(iSimActDoc)
            '* If we are already at velocity
            '* [ lVelocity = 0 lVeloTemp = vc ] -- Can't Use This Vector Until Its "vc" does not equal 0
            '************************************************************************
            '* Set the VEL Parameter and [Start] Flag
            '************************************************************************
            .strReadSet_Var(False, "mv", "-1", True, "", "")

            '* Set CMD_V[vc]( lVeloTemp )
            If lCurVel <> lVelocity Or iDIR <> iNewDir Then
                .strReadSet_Var(False, "vc", "-1", True, "", "")
                If lVelocity <> 0 Or lCurVel <> 0 Then
                    If lVelocity = 0 Then
                        ' Falling to zero from a speed no greater than vi stops at once, with no
                        ' profile. Example: vi = 100 and lCurVel = -80 stop immediately.
                        If Math.Abs(lCurVel) <= CLng(Val(.strReadSet_Var(True, "vi", "", True, "", ""))) Then
                            lCurVel = 0
                            .strReadSet_Var(False, "v", "0", True, "", "")
                            .strReadSet_Var(False, "mv", "0", True, "", "")
                            .strReadSet_Var(False, "vc", "0", True, "", "")
                            ' Pushing the counter past MotTmrMaxCt makes MotionTmr_Tick take its
                            ' hold branch, which reads index MotTmrMaxCt + 1. Zeroing that index
                            ' keeps position and velocity at rest.
                            MotTmrCtr = MotTmrMaxCt + 1
                            lVAxis(MotTmrCtr) = 0
                            lVAxis(MotTmrCtr + 1) = 0
                            lPAxis(MotTmrCtr) = 0
                            Exit Sub
                        End If
                    End If
                End If
                '************************************************************************
                '* Compute Parameters For The S-Curve
                '************************************************************************
                lAccel = CLng(Val(.strReadSet_Var(True, "a", "", True, "", "")))
                lDecel = CLng(Val(.strReadSet_Var(True, "d", "", True, "", "")))
                lVelocity2 = CLng(Val(.strReadSet_Var(True, "vi", "", True, "", "")))

                If bSCurves Then    '*** S-CURVES ***
                    iAT = CInt(Val(.strReadSet_Var(True, "at", "", True, "", "")))
                    iAProfile = CInt(Val(.strReadSet_Var(True, "aj", "", True, "", "")))  ' Acceleration Mode.
                    Fill_SCurve_AD_Table(True, lAccel, iAT, iAProfile)    ' Fill up Acceleration array.

                    iDT = CInt(Val(.strReadSet_Var(True, "dt", "", True, "", "")))
                    iDProfile = CInt(Val(.strReadSet_Var(True, "dj", "", True, "", "")))  ' Deceleration Mode.
                    Fill_SCurve_AD_Table(False, lDecel, iDT, iDProfile)    ' Fill up Deceleration array.
                Else
                    Fill_SCurve_AD_Table(True, lAccel, 1, 0)    ' Acceleration.
                    Fill_SCurve_AD_Table(False, lDecel, 1, 0)    ' Deceleration.
                End If

                dv_a = lAccel / dAFactor      '* Compute The Change In Velocity Per Second
                dv_d = lDecel / dDFactor      '* Compute The Change In Velocity Per Second

                '***********************************************
                '* If the velocity is zero then we need to know
                '**** if we are decelerating or accelerating
                '***********************************************
                If lVelocity = 0 Then
                    ' Math.Abs is never negative, so a zero target always takes the deceleration
                    ' branch.
                    If Math.Abs(lCurVel) >= 0 Then bNoDecel = True Else bNoDecel = False
                Else
                    If Math.Abs(lVelocity) > Math.Abs(lCurVel) Then
                        bNoDecel = False
                    ElseIf lVelocity = lCurVel Then
                        If lCurVel >= 0 Then
                            bNoDecel = False
                        Else
                            bNoDecel = True
                        End If
                    Else
                        bNoDecel = True
                    End If
                End If

                ' This uses the magnitude of the current speed. Example: lCurVel = 200 and
                ' lVelocity = 500 give 300. With dv_a = 100 that is 3 s and an impulse of 100 *
                ' 3^2 / 2 = 450.
                dDelY = lVelocity - Math.Abs(lCurVel)   '* Change In Velocity

                If bNoDecel = False Then              '* If Acceleration Phase
                    TaxisVal = CSng(dDelY / dv_a)  '* Compute Time To Velocity
                    impulse = dv_a * TaxisVal ^ 2 / 2        '* Area Under Trapazoid For V(t)
                Else                                         '* Else If Deceleration Phase
                    dDelY = dDelY * -1                      '* Change In Velocity
                    TaxisVal = CSng(dDelY / dv_d)  '* Compute Time To Velocity
                    impulse = dv_d * TaxisVal ^ 2 / 2        '* Area Under Trapazoid For V(t)
                End If
                '***********************************************************************
                '* MANUALLY INPUTTED PARAMETERS.
                '***********************************************************************
                If tsbtnSimulator.Checked Then
                    ' With no graph type selected, nothing is computed, plotted or timed.
                    If cboGraphType.SelectedIndex >= 0 Then
                        iFactor = 1               ' Initialize factor to determine direction of impulse.
                        ' iDIR 0 means the negative direction. The factor signs the impulse, the
                        ' step and the velocity.
                        If iDIR = 0 Then iFactor = -1

                        ' Spreads the move over 256 equal steps. In the example above, 3 s becomes
                        ' about 0.0117 s per step, which is a 12 ms timer interval. The 450
                        ' becomes about 1.76 units of position per step, signed by iFactor.
                        TaxisVal = CSng(TaxisVal / 256)   ' Increment based on 256.
                        impulse = impulse / 256 * iFactor     ' Increment based on 256.
                        ' Impulse is zero when, for instance, dDelY is zero. The position then
                        ' still moves by 1 per step in the direction of iFactor.
                        If impulse = 0 Then impulse = iFactor       ' Ensure that 0 velocities become at least velocities of 1.
                        dPosDelta = dDelY / 256 * iFactor     ' Increment based on 256.

                        ' Indices 0 to 255 hold the profile, 256 the final point and 257 the
                        ' per-tick hold step that MotionTmr_Tick reads through MotTmrMaxCt + 1.
                        ' Each array therefore needs at least 258 entries.
                        ReDim lVAxis(266), lPAxis(266), fTAxis(266)   ' Reset arrays.

                        fCurPos = lCurPos       ' Ensure that we are starting at the current position (in case adjustments have been made via history).
                        fCurVel = lCurVel       ' Ensure that we are starting at the current velocity (in case adjustments have been made via history).

                        iTickCount = 0              ' Reset tick counter prior to filling out up counters.
                        Select Case cboGraphType.SelectedIndex
                            Case 0, 1                   ' Numerical Velocity or Probability.
                                iIncr = 0                   ' Reset increment.
                                iCb = 0                     ' Reset counter.
                                ' The loop always makes 256 passes, iCb 0 to 255. Reaching the
                                ' target speed does not end it early. The tables are read at
                                ' indices 0 to 255, so Fill_SCurve_AD_Table must leave at least
                                ' 256 entries in each.
                                Do
                                    iIncr = iIncr + 1       ' Increment to next interval.
                                    fCurPos = fCurPos + impulse   ' Velocity increments handled for 255 increments.
                                    ' If acceleration phase,
                                    If bNoDecel = False Then
                                        ' From v^2 = v0^2 + 2*a*d, using the per-step impulse as
                                        ' the distance. The sign comes from iFactor.
                                        fCurVel = Math.Sqrt(Math.Abs(fCurVel ^ 2) + (2 * iATable(iCb)) * Math.Abs(impulse)) * iFactor   ' T^2 = +2d*ay/a
                                    Else      ' if deceleration phase.
                                        ' The Abs keeps the root's argument non-negative, so
                                        ' decelerating past zero gives a real magnitude instead of
                                        ' NaN.
                                        fCurVel = Math.Sqrt(Math.Abs((fCurVel ^ 2 - 2 * iDTable(iCb) * Math.Abs(impulse)))) * iFactor
                                    End If
                                    ' Check if we have reached the specified end velocity.
                                    If Math.Abs(fCurVel) >= Math.Abs(lVelocity) Then
                                        bOverShoot = True
                                    End If

                                    lPAxis(iCb) = CLng(fCurPos)      ' Set position in increments of 256 for each step despite the number of points.
                                    lVAxis(iCb) = CLng(fCurVel)      ' Set position in increments of 256 for each step despite the number of points.
                                    fTAxis(iCb) = CSng(TaxisVal)  ' Set time increments of 256 despite the number of points.

                                    iCb = iCb + 1
                                Loop While iCb <= 255   ' Repeat 255 times.
                            Case 2                      ' Position Versus Time.
                                iADPtr = 0              ' Reset increment.
                                iCb = 0                 ' Reset counter.
                                Do
                                    fCurPos = fCurPos + impulse  ' Velocity increments handled for 255 increments.
                                    If bNoDecel = False Then
                                        fCurVel = fCurVel + CDbl(iATable(iADPtr)) * TaxisVal * iFactor
                                    Else
                                        fCurVel = fCurVel - CDbl(iDTable(iADPtr)) * TaxisVal * iFactor
                                    End If
                                    iADPtr = iADPtr + 1         ' Increment the impulses.

                                    'Position in Time
                                    lPAxis(iCb) = CLng(fCurPos)      ' Set position in increments of 256 for each step despite the number of points.
                                    lVAxis(iCb) = CLng(fCurVel)      ' Set position in increments of 256 for each step despite the number of points.
                                    fTAxis(iCb) = CSng(TaxisVal)  ' Set time increments of 256 despite the number of points.

                                    iCb = iCb + 1
                                Loop While iCb <= 255   ' Repeat 255 times.
                            Case 3                      ' Velocity Versus Time.
                                iADPtr = 0              ' Reset increment.
                                iCb = 0                     ' Reset counter.
                                Do
                                    If bNoDecel = False Then
                                        fCurPos = fCurPos + fCurVel * TaxisVal + (iATable(iADPtr) * TaxisVal ^ 2) / 2# * iFactor
                                    Else
                                        fCurPos = fCurPos + fCurVel * TaxisVal - (iDTable(iADPtr) * TaxisVal ^ 2) / 2# * iFactor
                                    End If


                                    If bNoDecel = False Then
                                        fCurVel = fCurVel + (iATable(iADPtr) * TaxisVal) * iFactor
                                    Else
                                        fCurVel = fCurVel - (iDTable(iADPtr) * TaxisVal) * iFactor
                                    End If
                                    iADPtr = iADPtr + 1         ' Increment the impulses.

                                    'Velocity in Time
                                    lPAxis(iCb) = CLng(fCurPos)      ' Set position in increments of 256 for each step despite the number of points.
                                    lVAxis(iCb) = CLng(fCurVel)      ' Set position in increments of 256 for each step despite the number of points.
                                    fTAxis(iCb) = CSng(TaxisVal)  ' Set time increments of 256 despite the number of points.

                                    iCb = iCb + 1
                                Loop While iCb <= 255   ' Repeat 255 times.
                        End Select
                        lPAxis(iCb) = CLng(fCurPos + impulse)      ' Set position in increments of 256 for each step despite the number of points.
                        fTAxis(iCb) = TaxisVal  ' Set time increments of 256 despite the number of points.
                        lVAxis(iCb) = CLng(fCurVel)          ' POO MAY HAVE SOME UNFORSEEN EFFECTS ON LOWER VELOCITIES.

                        ' MotTmrMaxCt becomes 256 here. It is the last absolute index the tick
                        ' handler plays before it switches to the hold step.
                        MotTmrMaxCt = iCb       ' Set maximum array index so that we know when to quit plotting.


                        Select Case cboGraphType.SelectedIndex
                            Case 0, 1           ' Numerical Velocity or Probability.
                                ' Index 257 is a relative position step, not an absolute position.
                                ' Once the table has played out, MotionTmr_Tick adds it to lCurPos
                                ' on every tick. When lVelocity is 0 it keeps the 0 set by ReDim,
                                ' so the position holds.
                                If lVelocity <> 0 Then          ' Add an additional step to set to end velocity.
                                    iCb = iCb + 1
                                    lVAxis(iCb) = CLng(fCurVel)      ' Set position in increments of 256 for each step despite the number of points.
                                    If fCurVel = 0 Then
                                        lPAxis(iCb) = 0
                                    ElseIf CLng(impulse) = 0 Then
                                        lPAxis(iCb) = iFactor
                                    Else
                                        lPAxis(iCb) = CLng(impulse)      ' Set position in increments of 256 for each step despite the number of points.
                                    End If
                                    fTAxis(iCb) = CSng(TaxisVal)  ' Set time increments of 256 despite the number of points.
                                End If
                            Case 2, 3           ' Position or Velocity Versus Time.
                                iCb = iCb + 1
                                lVAxis(iCb) = CLng(fCurVel)      ' Set position in increments of 256 for each step despite the number of points.
                                If fCurVel = 0 Then
                                    lPAxis(iCb) = 0
                                ElseIf CLng(impulse) = 0 Then
                                    lPAxis(iCb) = iFactor
                                Else
                                    lPAxis(iCb) = CLng(impulse)      ' Set position in increments of 256 for each step despite the number of points.
                                End If
                                fTAxis(iCb) = CSng(TaxisVal)  ' Set time increments of 256 despite the number of points.
                        End Select
                        ' A Windows Forms Timer rejects an interval below 1 ms, so the step time
                        ' is floored at 0.001 s before it is converted to milliseconds.
                        If TaxisVal < 0.001 Then TaxisVal = 0.001
                        MotTmrCtr = 0
                        MotionTmr.Interval = CInt(CSng(TaxisVal * 1000))
                        MotionTmr.Start()
                    End If
                Else

                    If bDirChg Then                 ' IF WE ARE STARTING FROM ZERO VELOCITY FROM SOME OTHER DIRECTION.
                        Send_To_ActiveComm("sl 0")
                    Else
                        Send_To_ActiveComm(strProgramLine)
                    End If

                    iMS.VC = False
                    iMS.MV = False
                    iMS.VEL = CLng(lVelocity)
                    Call Get_Plot_Motion_Data(19, iMS)
                End If
                '***********************************************************************
            Else
                ' Same speed and direction: only a stop-to-stop request clears mv and vc.
                If lCurVel = 0 And lVelocity = 0 Then
                    .strReadSet_Var(False, "mv", "0", True, "", "")
                    .strReadSet_Var(False, "vc", "0", True, "", "")
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Records an error in the active document's log, sets er and ef, and shows the error in red.
    ''' Code "0" instead clears the display and both flags.
    ''' </summary>
    Private Sub Set_USER_Error(ByVal strErr As String, ByVal strErrMsg As String, Optional ByVal strEC As String = "")
        Dim piSetErrCode As StartUpModule.ErrCode
        Dim strCurLine As String

        With CTLe(iSimActDoc)
            ' A slot is added on every call, including for code "0", where it keeps its default
            ' fields. Entries start at index 1.
            .iErCt = .iErCt + 1
            ReDim Preserve .ErLog(.iErCt) : .ErLog(.iErCt) = New ERROR_LOG()

            piSetErrCode = .ecReadSet_Error(strErr, strEC)

            If piSetErrCode.Code = "0" Then
                txtErrorMsg.ForeColor = System.Drawing.Color.Black
                txtErrorMsg.Text = ""
                .strReadSet_Var(False, "er", "0", True, "", "")
                .strReadSet_Var(False, "ef", "0", True, "", "")
            Else
                .ErLog(.iErCt).Er = CInt(piSetErrCode.Code)
                .ErLog(.iErCt).ErrCode = piSetErrCode.Name
                .ErLog(.iErCt).ErrLine = .iPgmCurLine

                ' An empty message falls back to the code's description.
                If strErrMsg.Length = 0 Then
                    .ErLog(.iErCt).ErrMsg = piSetErrCode.Description
                Else
                    .ErLog(.iErCt).ErrMsg = strErrMsg
                End If

                .strReadSet_Var(False, "er", piSetErrCode.Code, True, "", "")
                .strReadSet_Var(False, "ef", "1", True, "", "")

                strCurLine = .strReadSet_Var(True, "oe", "", True, "", "")

                txtErrorMsg.ForeColor = System.Drawing.Color.Red
                txtErrorMsg.Text = Format(.ErLog(.iErCt).ErrLine, "00000") & ": " & "[" & .ErLog(.iErCt).Er.ToString() & "] - " & .ErLog(.iErCt).ErrMsg
                ' The jump happens only when oe holds a line: unset it is 0.
                If Val(strCurLine) > 0 Then
                    If iPushPopStack(True, False, True) = 0 Then .iPgmCurLine = CInt(Val(strCurLine))
                End If
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the list view from WatchList, which is 1-based. UpdateWatchList relies on item iCt
    ''' - 1 matching watch iCt, so call this after every change to the list.
    ''' </summary>
    Friend Sub FillWatchWindow()
        Dim iCt As Integer
        Dim lviItem As ListViewItem

        With lvWatchList
            '* Set List View
            .Items().Clear()
            '* Add Contents To List View
            For iCt = 1 To Doc_Win(iSimActDoc).WatchCt
                lviItem = New ListViewItem(Doc_Win(iSimActDoc).WatchList(iCt).Name)
                lviItem.SubItems.Add(CTLe(iSimActDoc).strReadSet_Var(True, Doc_Win(iSimActDoc).WatchList(iCt).Name, "", False, "", ""))
                .Items.Add(lviItem)
            Next
            .Refresh()
        End With
    End Sub
    Friend Sub UpdateWatchList()
        Dim iCt As Integer
        Dim strVar As String

        With lvWatchList
            For iCt = 1 To Doc_Win(iSimActDoc).WatchCt
                strVar = CTLe(iSimActDoc).strReadSet_Var(True, Doc_Win(iSimActDoc).WatchList(iCt).Name, "", False, "", "")
                Doc_Win(iSimActDoc).WatchList(iCt).Value = strVar

                Select Case Doc_Win(iSimActDoc).WatchList(iCt).Name.ToLower()
                    ' This is a string range: any name sorting between "f1" and "f8", such as
                    ' "f10", matches and is shown as raw text.
                    Case "f1" To "f8", "pn", "sn"
                        .Items(iCt - 1).SubItems(1).Text = Doc_Win(iSimActDoc).WatchList(iCt).Value
                    Case Else
                        If Doc_Win(iSimActDoc).WatchList(iCt).Value = "Error" Then
                            .Items(iCt - 1).SubItems(1).Text = Doc_Win(iSimActDoc).WatchList(iCt).Value
                        Else
                            ' Int rounds toward negative infinity, so "-2.5" shows as -3. A
                            ' non-numeric value other than "Error", or one outside Integer range,
                            ' throws.
                            .Items(iCt - 1).SubItems(1).Text = CStr(CInt(Int(Doc_Win(iSimActDoc).WatchList(iCt).Value)))
                        End If
                End Select
            Next
        End With
    End Sub
    Friend Sub AddToWatchArray(ByVal strVar As String)
        Dim bAdd As Boolean
        Dim iCt As Integer
        Dim strValue As String

        With Doc_Win(iSimActDoc)
            bAdd = False
            strVar = strVar.Trim
            If strVar.Length > 0 Then
                strValue = CTLe(iSimActDoc).strReadSet_Var(True, strVar, "", True, "", "")
                ' Only values beginning with "Error" are refused.
                If InStr(strValue, "Error") = 1 Then
                    MDMsgBox("Illegal Watch Variable", MsgBoxStyle.Exclamation, "", False, "")
                Else
                    If .WatchCt > 0 Then
                        For iCt = 1 To .WatchCt
                            ' A name that is already watched leaves the list unchanged.
                            If strVar = .WatchList(iCt).Name Then
                                bAdd = False
                                Exit Sub
                            End If
                        Next
                        bAdd = True
                    Else
                        bAdd = True
                    End If

                    If bAdd Then
                        .WatchCt = .WatchCt + 1
                        ' Index 0 stays unused.
                        ReDim Preserve .WatchList(.WatchCt) : .WatchList(.WatchCt) = New WATCH()

                        .WatchList(.WatchCt).Name = strVar
                        .WatchList(.WatchCt).Value = strValue
                        .WatchList(.WatchCt).EditWin = iSimActDoc

                        FillWatchWindow()
                    End If '*** ibAdd
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Returns at once. Callers wait on bMSecDone, which the tick handler sets after iMSec
    ''' milliseconds. iMSec must be at least 1.
    ''' </summary>
    Friend Sub MSecDelay(ByVal iMSec As Integer)

        bMSecDone = False
        MSecTmr.Interval = iMSec
        MSecTmr.Start()


    End Sub
    Private Sub MSecTmr_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSecTmr.Tick
        ' Stopping first makes the timer one-shot.
        MSecTmr.Stop()
        bMSecDone = True
    End Sub
    Private Sub MotionTmr_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MotionTmr.Tick
        Dim bHit As Boolean = False
        Dim iEE As Integer
        Dim sngTime As Single
        Dim lNewPos As Long
        Dim lNewVel As Long
        Dim strDir As String = ""
        Dim AT_TP As MCode_VAR
        Dim ctlEditor As userctlEditor
        Dim strCmd As String
        Dim strVar As String
        Dim iRVal As Integer

        ' While paused the counter does not advance, so playback resumes at the same step.
        If CTLe(iSimActDoc).bPgmPaused = False Then

            ' Inside the table the stored positions are absolute. Past the table, the hold step at
            ' MotTmrMaxCt + 1 is added to the current position.
            If MotTmrCtr <= MotTmrMaxCt Then    ' Check if we have incremented the full second (and previously determined time interval).
                lNewPos = lPAxis(MotTmrCtr)     ' Set the new position.
                lNewVel = lVAxis(MotTmrCtr)     ' Set the new velocity.
                sngTime = fCurTime + fTAxis(MotTmrCtr)  ' Increment the time.
            Else
                lNewPos = CLng(lCurPos + lPAxis(MotTmrMaxCt + 1))    ' Set the new position.
                lNewVel = lVAxis(MotTmrMaxCt + 1)    ' Set the new position.
                sngTime = fCurTime + fTAxis(MotTmrMaxCt + 1)        ' Increment the time.
            End If
            ' The index is offset by one. SelectedIndex 0 gives -1 and plots nothing, 1 plots
            ' position against velocity, 2 plots time against velocity and 3 plots time against
            ' position. The series is picked by iDIR, so the chart needs one series per direction
            ' value.
            Select Case cboGraphType.SelectedIndex - 1
                Case 0
                    Chart1.Series(iDIR).Points.AddXY(lNewPos, lNewVel)
                    Chart1.ChartAreas(0).CursorX.Position = CDbl(lNewPos)
                    Chart1.ChartAreas(0).CursorY.Position = CDbl(lNewVel)
                Case 1
                    Chart1.Series(iDIR).Points.AddXY(sngTime, lNewVel)
                    Chart1.ChartAreas(0).CursorX.Position = CDbl(sngTime)
                    Chart1.ChartAreas(0).CursorY.Position = CDbl(lNewVel)
                Case 2
                    Chart1.Series(iDIR).Points.AddXY(sngTime, lNewPos)
                    Chart1.ChartAreas(0).CursorX.Position = CDbl(sngTime)
                    Chart1.ChartAreas(0).CursorY.Position = CDbl(lNewPos)
                Case Else
            End Select


            ' *******************************
            lCurPos = lNewPos
            With CTLe(iSimActDoc)

                .strReadSet_Var(False, "p", Format(lCurPos, ""), True, "", "")
                ' Example: with fEE_Ratio = 4 and position 1000, master mode gives c1 = 1000 and
                ' c2 = 250; otherwise c2 = 1000 and c1 = 4000. In master mode a zero ratio makes
                ' CInt throw OverflowException.
                If .strReadSet_Var(True, "ee", "", True, "", "") = "0" Then ' Master Mode
                    .strReadSet_Var(False, "c1", CInt(lCurPos).ToString, True, "", "")
                    .strReadSet_Var(False, "c2", CInt(lCurPos / fEE_Ratio).ToString, True, "", "")
                Else
                    .strReadSet_Var(False, "c2", CInt(lCurPos).ToString, True, "", "")
                    .strReadSet_Var(False, "c1", CInt(lCurPos * fEE_Ratio).ToString, True, "", "")
                End If
                iEE = CInt(Val(.mcRead_MCodeVar("te").VAL))
                ' The value-2 bit of te arms the trip-point check. When VAL2 of tp is nonzero, it
                ' is the program line jumped to.
                If (iEE And 2) > 0 Then
                    AT_TP = .mcRead_MCodeVar("tp")
                    If CDbl(AT_TP.VAL2) <> 0 And bHit = False Then
                        ' Direction is judged from lCurVel, which here still holds the previous
                        ' tick's velocity.
                        If lCurVel >= 0 And lCurPos >= CDbl(AT_TP.VAL) Then
                            bHit = True
                            .strReadSet_Var(False, "pc", lCurPos.ToString, False, "", "")
                        ElseIf lCurVel < 0 And lCurPos <= CDbl(AT_TP.VAL) Then
                            bHit = True
                            .strReadSet_Var(False, "pc", lCurPos.ToString, False, "", "")
                        End If
                        If bHit Then
                            bFoundPos = True        '* Flag That We Found The AT Position
                            ' 253 clears the value-2 bit. As an 8-bit mask it also drops any bit
                            ' above 128. Example: te = 7 becomes 5.
                            iEE = iEE And 253      '* Turn Off The AT Flag
                            .strReadSet_Var(False, "te", iEE.ToString, False, "", "")
                            If iPushPopStack(True, False, False) = 0 Then
                                .iPgmCurLine = CInt(AT_TP.VAL2)
                            End If
                        End If
                    End If
                End If
                ' This is compared before lCurVel is updated. vc is -1 while the velocity still
                ' changes between ticks and 0 once it is steady.
                If lCurVel <> lNewVel Then
                    .strReadSet_Var(False, "vc", "-1", False, "", "")
                Else
                    .strReadSet_Var(False, "vc", "0", False, "", "")
                End If

                If lNewVel = 0 Then
                    CTLe(iSimActDoc).strReadSet_Var(False, "mv", "0", False, "", "")
                Else
                    CTLe(iSimActDoc).strReadSet_Var(False, "mv", "-1", False, "", "")
                End If
            End With

            lCurVel = lNewVel

            CTLe(iSimActDoc).strReadSet_Var(False, "v", Format(lCurVel, ""), True, "", "")

            txtPosition.Text = lCurPos.ToString
            txtVelocity.Text = lCurVel.ToString
            fCurTime = sngTime
            UpdateWatchList()

            If MotTmrCtr >= MotTmrMaxCt Then
                If bReport Then
                    bReport = False
                    txtPrintConsole.SelectedText = CTLe(iSimActDoc).strReadSet_Var(True, "dn", "", False, "", "")
                End If
                '   Expanded OLD "MOTION COMPLETE" PART *****
                If MotTmrCtr = MotTmrMaxCt Then
                    bDirChg = False

                    ' CHECK IF WHITHIN DEACCELINDEX WHILE SCURVE
                    strCmd = CTLe(iSimActDoc).strReadSet_Var(True, "md", "", True, "", "")
                    If strCmd.ToLower = "ma" Or strCmd.ToLower = "mr" Then
                        ' CLEAR OUT MP SO NOT TO REPEAT THE POS COMMAND
                        CTLe(iSimActDoc).strReadSet_Var(False, "mp", "0", False, "", "")
                    End If
                    ' IF VEL IS ZERO -> MOTION IS DONE
                    If lVAxis(MotTmrMaxCt) = 0 Then
                        CTLe(iSimActDoc).strReadSet_Var(False, "mv", "0", False, "", "")
                        CTLe(iSimActDoc).strReadSet_Var(False, "vc", "0", False, "", "")

                        bMoving = False
                        Select Case cboGraphType.SelectedIndex
                            Case 0, 1           ' Numerical Velocity or Probability.
                                ' Here MotTmrCtr equals MotTmrMaxCt, so this tests the same final
                                ' velocity as above.
                                If lVAxis(MotTmrCtr) = 0 Then MotionTmr.Stop()
                            Case 2, 3           ' Position or Velocity Versus Time.
                                ' fTAxis at this index was stored before the 1 ms floor, so it is
                                ' zero only when the computed step time was zero.
                                If fTAxis(MotTmrCtr) = 0 Then   ' Check if we have incremented the full second (and previously determined time interval).
                                    MotionTmr.Stop()

                                    ' ***** If Stopping via the Simulator. ALways should end at Position = 0 or velocity =0
                                End If
                        End Select

                        CTLe(iSimActDoc).bPgmStepping = False
                    End If
                Else
                    ' For the time graphs the counter is set back, so the increment below leaves
                    ' it at MotTmrMaxCt + 1 and it never counts further.
                    If cboGraphType.SelectedIndex > 1 Then
                        MotTmrCtr = MotTmrMaxCt
                    End If
                End If      ' If MotTmrCtr = MotTmrMaxCt

                Process_Outputs()       ' Motion command can have output specified.
            End If      '**** End BY PASS CHANGE OF DIRECTION ***
            ' **********************
            MotTmrCtr = MotTmrCtr + 1

        End If

    End Sub
End Class
