Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Text
Imports System.IO.Ports
Imports System.Convert

Partial Public Class frmMotionAnalyzer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds up to 769 plotted points for the accel, slew and decel phases of the move to mctsP.
    ''' It also fills the time, distance and VF fields and redraws chrtMotion for the selected graph
    ''' type and units.
    ''' </summary>
    Private Sub Change_Position()
        '-------------------------------------------------------------------------------
        ' Ramp Calculations with Position change
        '-------------------------------------------------------------------------------
        Dim k As Integer                                            'loop control variables
        Dim iSeries As Integer                                      'series to draw on
        Dim MotTmrCntr As Integer                                   'axis counting pointer
        Dim bDecelScaled As Boolean                                 'D ramp scaled?
        Dim bCrossOver As Boolean
        Dim dAxisPosData As Double
        Dim dAxisVelData As Double
        Dim dAccel As Double                                        'scaled accel
        Dim dDecel As Double                                        'scaled decel
        Dim dScaleFact As Double
        Dim dUserScale As Double
        Dim dAxisScale As Double
        Dim dStepDistAccel As Double
        Dim dStepDistDecel As Double
        Dim dStepDistSlew As Double
        Dim dVelDiff As Double
        Dim dStepVelDiff As Double
        Dim dStepVelDecel As Double
        Dim dTimeElapsed As Double
        Dim dStepTimeAccel As Double
        Dim dStepTimeDecel As Double
        Dim dStepTimeSlew As Double
        Dim dTimeAccel As Double
        Dim dTemp2 As Double
        Dim dTimeDecel As Double
        Dim dTimeSlew As Double
        Dim dTimeTotal As Double
        Dim dDistAbs As Double                                      'distance moved
        Dim dVelErr As Double
        Dim dPosErr As Double
        Dim dRampRate As Double
        Dim dDistPls As Double                                      'direction of the move
        Dim dTarget As Double
        Dim eTmp As MOTIONDATA
        Dim dDistance As Double
        Dim dDistAccel As Double
        Dim dDistDecel As Double
        Dim dDecelPos As Double
        Dim dDistSlew As Double
        Dim sErr As String = ""
        Dim sStoreErr As String = ""
        Dim sPosUnit As String
        Dim dVel As Double
        Dim dVMax As Double
        Dim dVI As Double
        Dim dVM As Double
        Dim dVS As Double
        Dim fAccelSteps(256) As Single
        Dim fDecelSteps(256) As Single
        Dim chartTemp As System.Windows.Forms.DataVisualization.Charting.Chart
        Dim areaTemp As System.Windows.Forms.DataVisualization.Charting.ChartArea

        eTmp = New MOTIONDATA

        dVelErr = 0                                                 'initialize the velocity error
        dPosErr = 0                                                 'initialize the position error
        sPosUnit = "0"                                              'set for no displayed decimals
        bCrossOver = False
        dTarget = mctsP

        If ckbSCurves.Checked = False Then
            dScaleFact = 1                                  'set no scaling
            dUserScale = 1
        Else
            dScaleFact = dAFactor                           'get accel factor
            dUserScale = dDFactor                           'get decel factor
        End If

        ' With S-curves on, the rates are divided by the factors, so the ramps get longer. With
        ' them off, both factors are 1 and the rates pass through unchanged.
        dAccel = mctsA / dScaleFact                         'get accel scaled
        dDecel = mctsD / dUserScale                         'get decel scaled

        dVI = mctsVI
        dVM = mctsVM
        dVMax = 0
        dVS = mctsVS
        dVelDiff = 0
        dDistAccel = 0
        dDistDecel = 0
        dDistSlew = 0

        dDistSlew = dTarget
        dDistPls = 1
        iDIR = 1

        dDistAbs = dDistSlew
        If dDistAbs < 0 Then                                '  check to see if reverse direction
            dDistAbs *= -1                                  '   convert to positive number
            dDistPls = -1                                   '   remember it for max velocity sign
            iDIR = 0
        End If

        ' When VS is above VM, the first ramp slows down from VS. It then uses the decel rate, and
        ' bCrossOver makes every graph loop subtract the decel table in place of adding the accel
        ' table.
        If dVS <= dVM Then
            dTimeAccel = 1.0 / (2 * mctsA) * dScaleFact
            dRampRate = dAccel
        Else                                                '   VM can't be less than VS
            dTimeAccel = 1.0 / (2 * mctsD) * dUserScale
            dRampRate = dDecel
            bCrossOver = True
        End If

        ' This holds the negative decel term, so the divisor below becomes 1/(2A) + 1/(2D) and the
        ' sign flip adds VI squared over 2D to the distance.
        dTimeDecel = -(1.0 / (2 * mctsD) * dUserScale)      'precalculate D parts
        ' Peak speed of a triangular move from the distance equation. With 1000 counts, A = D =
        ' 1000 and VS = VI = 0, it gives sqrt(1000 / 0.001) = 1000, and each ramp then takes 1 s
        ' and covers 500 counts.
        dVMax = CLng(Sqrt((dDistAbs + dTimeAccel * dVS * dVS - dTimeDecel * dVI * dVI) / (dTimeAccel - dTimeDecel)) + 0.5)

        ' Only when the triangle peak passes VM is it clamped, and only then can a slew phase
        ' remain.
        If dVMax > dVM Then dVMax = dVM

        dVelDiff = dVMax
        dVelDiff -= dVS
        If dVelDiff < 0 Then dVelDiff *= -1
        dTimeAccel = dVelDiff / dRampRate
        ' dPosErr carries VS on to the starting velocity chosen further down.
        dPosErr = dVS

        ' VS of zero means the accel ramp starts from VI. VI is also the speed the decel ramp ends
        ' at.
        If dVS = 0 Then
            dVelDiff = dVMax - dVI
            dTimeAccel = (dVMax - dVI) / dAccel
            ' The distance is v0*t + a*t^2/2, rounded to whole counts.
            dDistAccel = CLng(CSng(dVI) * dTimeAccel + CSng(dAccel) * dTimeAccel ^ 2 / 2) 'distance to get to Vmax (to end Accel Ramp)
        ElseIf dVMax >= dVS Then
            dVelDiff = dVMax - dVS
            dTimeAccel = CSng(dVMax - dVS) / CSng(dAccel)
            dDistAccel = CLng(CSng(dVS) * dTimeAccel + CSng(dAccel) * dTimeAccel ^ 2 / 2) 'distance to get to Vmax (to end Accel Ramp)
        Else
            dVelDiff = dVMax - dVS
            dTimeAccel = CSng(dVS - dVMax) / CSng(dDecel)
            dDistAccel = CLng(CSng(dVS) * dTimeAccel - CSng(dDecel) * dTimeAccel ^ 2 / 2) 'distance to get to Vmax (to end Accel Ramp)
        End If

        dTimeDecel = CSng(dVMax - dVI) / CSng(dDecel)
        dDistDecel = CLng(CSng(dVI) * dTimeDecel + CSng(dDecel) * dTimeDecel ^ 2 / 2)
        ' The slew distance is whatever the ramps leave. The clamp covers ramps that overshoot the
        ' move through rounding or the VM clamp.
        dDistSlew = dDistAbs - (dDistDecel + dDistAccel)
        If dDistSlew < 0 Then dDistSlew = 0

        ' When dVMax is zero, this Double division gives NaN or infinity and does not throw.
        dTimeSlew = dDistSlew / dVMax
        dTimeTotal = dTimeSlew + dTimeDecel + dTimeAccel
        dDecelPos = dDistDecel * dDistPls
        If bDecelScaled Then
            dDecelPos = CLng(CDbl(CSng(CSng(dDecelPos) / fEE_Ratio)))
        End If

        dDecelPos = dTarget - dDecelPos
        ' Magnitudes are computed first, and the move direction is applied only from here on.
        dDistAccel *= dDistPls
        dDistDecel *= dDistPls
        dDistSlew *= dDistPls
        dVelDiff *= dDistPls

        ' Each phase is split into 256 equal steps, so a 500-count accel ramp advances 1.953125
        ' counts per point.
        dStepDistAccel = dDistAccel / 256
        dStepDistDecel = dDistDecel / 256
        dStepDistSlew = dDistSlew / 256
        dStepVelDiff = dVelDiff / 256
        dStepVelDecel = dVelDiff / 256
        dStepTimeAccel = dTimeAccel / 256
        dStepTimeSlew = dTimeSlew / 256
        dStepTimeDecel = dTimeDecel / 256

        ' The start velocity is VI when VS is zero, and VS otherwise, with the sign of the move.
        If dPosErr = 0 Then                                 'get V at 0 time
            dVel = dVI * dDistPls
        Else
            dVel = dPosErr * dDistPls
        End If

        dDistance = dVelErr                                 '  get the values and clear them

        ' These are 769 slots, indexes 0 to 768: up to three 256-point phases plus one closing
        ' point. ReDim without Preserve also clears the old values.
        ReDim lVAxis(768)                                   '  get memory to hold axis values
        ReDim lPAxis(768)
        ReDim fTAxis(768)

        '--------------------------------- set axis for either Enc or Mtr
        If MA_ENCEN And MA_UNITS = 0 Then
            ' Each encoder line gives four counts. With 51200 steps/rev and 1000 lines, MA_MTRENC
            ' is 12.8 and the scale is 0.078125.
            dAxisScale = 1 / MA_MTRENC
        Else
            dAxisScale = 1.0
        End If

        '-------------------------------------------------------------------------------
        Select Case MA_GRAPH                                'graph data based on selection
            Case 0                                          'here we graph Vel vs Pos
                dDistance = dVelErr                         'clear distance

                For MotTmrCntr = 0 To 255
                    dDistance += dStepDistAccel             'distance travelled up..

                    If Not bCrossOver Then
                        ' Velocity comes from v^2 = v0^2 + 2*a*ds for each step, with the
                        ' acceleration taken from the table entry at this point.
                        dVel = Math.Sqrt(Math.Abs(dVel ^ 2) + (2 * iATable(MotTmrCntr)) * Math.Abs(dStepDistAccel)) * dDistPls    'calc velocity
                    Else
                        dVel = Math.Sqrt(Math.Abs(dVel ^ 2) - (2 * iDTable(MotTmrCntr)) * Math.Abs(dStepDistAccel)) * dDistPls    'calc velocity
                    End If

                    lPAxis(MotTmrCntr) = CLng(dDistance * dAxisScale)       'set position on encoder axis
                    lVAxis(MotTmrCntr) = CLng(dVel * dAxisScale)            'set velocity on velocity axis
                    ' fTAxis holds the time increment for each point, not the elapsed time. The
                    ' plotting loop adds the increments up.
                    fTAxis(MotTmrCntr) = CSng(dStepTimeAccel)               'set time to screen
                Next MotTmrCntr

                ' After a For loop the counter sits one past its end value, so this is 256, the
                ' index of the next free slot.
                MotTmrMaxCt = MotTmrCntr                                    'remember number of points

                If dDistSlew <> 0 Then
                    ' The slew points fill indexes 256 to 511, and the decel loop then starts at
                    ' 512.
                    For MotTmrCntr = MotTmrCntr To 255 + MotTmrMaxCt
                        dDistance += dStepDistSlew                          'calc position
                        dVel = dVMax

                        lPAxis(MotTmrCntr) = CLng(dDistance * dAxisScale)   'set position on encoder axis
                        lVAxis(MotTmrCntr) = CLng(dVel * dAxisScale)        'set velocity on velocity axis
                        fTAxis(MotTmrCntr) = CSng(dStepTimeSlew)            'set time to screen
                    Next MotTmrCntr

                    MotTmrMaxCt = MotTmrCntr                                'remember maximum number of points
                End If

                iADPtr = 0                                                  'point to the decel tables
                For MotTmrCntr = MotTmrCntr To 255 + MotTmrMaxCt
                    ' Once the next step would reach or pass the target, the position is held at
                    ' the target with zero velocity. Every remaining point then stays there.
                    If (dDistPls = 1.0 And dDistance + dStepDistDecel >= dTarget) Or (dDistPls = -1.0 And dDistance + dStepDistDecel <= dTarget) Then
                        dDistance = dTarget                                 'simulate target achieved
                        dVel = 0                                            'no velocity
                    Else
                        dDistance += dStepDistDecel                         'calc position
                        dTemp2 = Math.Abs(dVel ^ 2) - (2 * iDTable(iADPtr)) * Math.Abs(dStepDistDecel)  'calc the velocity
                        ' A negative value under the root would make Sqrt return NaN, so the
                        ' velocity is set to zero instead.
                        If dTemp2 > 0 Then dVel = Math.Sqrt(dTemp2) * dDistPls Else dVel = 0
                    End If

                    iADPtr += 1

                    lPAxis(MotTmrCntr) = CLng(dDistance * dAxisScale)       'set position on encoder axis
                    lVAxis(MotTmrCntr) = CLng(dVel * dAxisScale)            'set velocity on velocity axis
                    fTAxis(MotTmrCntr) = CSng(dStepTimeDecel)               'set time to screen
                Next MotTmrCntr

                MotTmrMaxCt = MotTmrCntr                                    'remember number of points
                ' This forces the last decel point to zero speed. The closing point at the next
                ' index repeats the final position.
                lVAxis(MotTmrCntr - 1) = 0
                lPAxis(MotTmrCntr) = CLng(dDistance * dAxisScale)           'set position on encoder axis
                lVAxis(MotTmrCntr) = 0                                      'set velocity on velocity axis
                fTAxis(MotTmrCntr) = CSng(dStepTimeDecel)                   'set time to screen

            Case 1                                          'here we graph Vel vs Time
                dDistance = dVelErr
                iADPtr = 0                                  'point to the tables

                For MotTmrCntr = 0 To 255
                    dDistance += dStepDistAccel             'distance travelled up..

                    If Not bCrossOver Then
                        ' Velocity against time is built up as v += a*dt for each step.
                        dVel += iATable(iADPtr) * dStepTimeAccel * dDistPls
                    Else
                        dVel -= iDTable(iADPtr) * dStepTimeAccel * dDistPls
                    End If
                    iADPtr += 1

                    lPAxis(MotTmrCntr) = CLng(dDistance * dAxisScale)       'set position on encoder axis
                    lVAxis(MotTmrCntr) = CLng(dVel * dAxisScale)            'set velocity on velocity axis
                    fTAxis(MotTmrCntr) = CSng(dStepTimeAccel)               'set time for the current position
                Next MotTmrCntr

                MotTmrMaxCt = MotTmrCntr                                    'remember number of points

                If dDistSlew <> 0 Then                                      'along the slew area of this graph
                    For MotTmrCntr = MotTmrCntr To 255 + MotTmrMaxCt
                        dDistance += dStepDistSlew                          'calc position
                        dVel = dVMax

                        lPAxis(MotTmrCntr) = CLng(dDistance * dAxisScale)   'set position on encoder axis
                        lVAxis(MotTmrCntr) = CLng(dVel * dAxisScale)        'set velocity on velocity axis
                        fTAxis(MotTmrCntr) = CSng(dStepTimeSlew)            'set time to screen
                    Next MotTmrCntr

                    MotTmrMaxCt = MotTmrCntr                                'remember number of points
                End If

                iADPtr = 0                                                  'point to the decel tables
                For MotTmrCntr = MotTmrCntr To 255 + MotTmrMaxCt
                    dDistance += dStepDistDecel
                    dVel -= iDTable(iADPtr) * dStepTimeDecel * dDistPls

                    iADPtr += 1

                    lPAxis(MotTmrCntr) = CLng(dDistance * dAxisScale)       'set position on encoder axis
                    lVAxis(MotTmrCntr) = CLng(dVel * dAxisScale)            'set velocity on velocity axis
                    fTAxis(MotTmrCntr) = CSng(dStepTimeDecel)               'set time to screen
                Next MotTmrCntr

                MotTmrMaxCt = MotTmrCntr                                    'remember number of points
                lPAxis(MotTmrCntr) = CLng(dDistance * dAxisScale)           'set position on encoder axis
                lVAxis(MotTmrCntr) = 0                                      'set velocity on velocity axis
                fTAxis(MotTmrCntr) = CSng(dStepTimeAccel)

            Case 2                                          'here we graph Pos vs Time
                iADPtr = 0                                  'point to the tables

                For MotTmrCntr = 0 To 255
                    If Not bCrossOver Then
                        ' Position against time is built up as x += v*dt + a*dt^2/2 for each step.
                        dDistance += dVel * dStepTimeAccel + iATable(iADPtr) * dStepTimeAccel ^ 2 / 2 * dDistPls
                    Else
                        dDistance += dVel * dStepTimeAccel - iDTable(iADPtr) * dStepTimeAccel ^ 2 / 2 * dDistPls
                    End If

                    If Not bCrossOver Then
                        dVel += iATable(iADPtr) * dStepTimeAccel * dDistPls
                    Else
                        dVel -= iDTable(iADPtr) * dStepTimeAccel * dDistPls
                    End If

                    iADPtr += 1

                    lPAxis(MotTmrCntr) = CLng(dDistance * dAxisScale)       'set position on encoder axis
                    lVAxis(MotTmrCntr) = CLng(dVel * dAxisScale)            'set velocity on velocity axis
                    fTAxis(MotTmrCntr) = CSng(dStepTimeAccel)               'set time to screen
                Next MotTmrCntr

                MotTmrMaxCt = MotTmrCntr                                    'remember number of points

                If dDistSlew <> 0 Then
                    For MotTmrCntr = MotTmrCntr To 255 + MotTmrMaxCt
                        dDistance += dStepDistSlew                          'calc position

                        lPAxis(MotTmrCntr) = CLng(dDistance * dAxisScale)   'set position on encoder axis
                        lVAxis(MotTmrCntr) = CLng(dVel * dAxisScale)        'set velocity on velocity axis
                        fTAxis(MotTmrCntr) = CSng(dStepTimeSlew)            'set time to screen
                    Next MotTmrCntr

                    MotTmrMaxCt = MotTmrCntr                                'remember number of points
                End If

                iADPtr = 0                                                  'point to the decel tables
                For MotTmrCntr = MotTmrCntr To 255 + MotTmrMaxCt
                    dDistance += dVel * dStepTimeDecel - iDTable(iADPtr) * dStepTimeDecel ^ 2 / 2 * dDistPls
                    dVel -= iDTable(iADPtr) * dStepTimeDecel * dDistPls

                    ' The position is clamped at the target so that accumulated steps cannot plot
                    ' past the end of the move.
                    If (dDistPls = 1.0 And dDistance >= dTarget) Or (dDistPls = -1.0 And dDistance <= dTarget) Then
                        dDistance = CLng(dTarget)                           'simulate target achieved
                        dVel = 0                                            'no velocity
                    End If

                    iADPtr += 1

                    lPAxis(MotTmrCntr) = CLng(dDistance * dAxisScale)       'set position on encoder axis
                    lVAxis(MotTmrCntr) = CLng(dVel * dAxisScale)            'set velocity on velocity axis
                    fTAxis(MotTmrCntr) = CSng(dStepTimeDecel)               'set time to screen
                Next MotTmrCntr

                MotTmrMaxCt = MotTmrCntr                                    'remember number of points
                ' The closing point always lands exactly on the target.
                lPAxis(MotTmrCntr) = CLng(dTarget * dAxisScale)             'set position on encoder axis
                fTAxis(MotTmrCntr) = CSng(dStepTimeDecel)                   'set time to screen
                lVAxis(MotTmrCntr) = 0
        End Select

        ' When VF is below VI there are no ramps, so only the slew time is shown and counted in
        ' the total.
        If dVMax < dVI Then                                 'no ramps

            Me.txtTimeAccel.Text = "0.0"
            TT.SetToolTip(Me.txtTimeAccel, vbNullChar)

        Else
            Me.txtTimeAccel.Text = dTimeAccel.ToString("0.0#####")

            ' Ramp times under 0.00000512 s are flagged in MistyRose with error 98. Otherwise the
            ' tooltip shows the time to ten decimals.
            If dTimeAccel < 0.00000512 Then
                Me.txtTimeAccel.BackColor = System.Drawing.Color.MistyRose
                TT.SetToolTip(Me.txtTimeAccel, "Error 98; Accel time too short")

            Else
                Me.txtTimeAccel.BackColor = System.Windows.Forms.Control.DefaultBackColor
                TT.SetToolTip(Me.txtTimeAccel, dTimeAccel.ToString("0.0#########"))
            End If
        End If
        Me.txtTimeSlew.Text = dTimeSlew.ToString("0.0#####")
        TT.SetToolTip(Me.txtTimeSlew, dTimeSlew.ToString("0.0#########"))

        If dVMax < dVI Then
            Me.txtTimeDecel.Text = "0.0"
            TT.SetToolTip(Me.txtTimeDecel, vbNullChar)

        Else
            Me.txtTimeDecel.Text = dTimeDecel.ToString("0.0#####")
            ' The same threshold applies to the decel ramp and reports error 99.
            If dTimeDecel < 0.00000512 Then
                Me.txtTimeDecel.BackColor = System.Drawing.Color.MistyRose
                TT.SetToolTip(Me.txtTimeDecel, "Error 99; Decel time too short")

            Else
                Me.txtTimeDecel.BackColor = System.Windows.Forms.Control.DefaultBackColor
                TT.SetToolTip(Me.txtTimeDecel, dTimeDecel.ToString("0.0#########"))
            End If
        End If

        If dVMax < dVI Then
            Me.txtTimeTotal.Text = dTimeSlew.ToString("0.0#####")
            TT.SetToolTip(Me.txtTimeTotal, dTimeSlew.ToString("0.0#########"))
        Else
            Me.txtTimeTotal.Text = (dTimeAccel + dTimeSlew + dTimeDecel).ToString("0.0#####")
            TT.SetToolTip(Me.txtTimeTotal, (dTimeAccel + dTimeSlew + dTimeDecel).ToString("0.0#########"))

        End If

        '=======================================================================
        ' now display data in readable format and store what is needed for tab
        '=======================================================================
        Select Case MA_UNITS
            Case 0                                  '0=cts
                dDistAccel *= dAxisScale
                dDistSlew *= dAxisScale
                dDistDecel *= dAxisScale

                dVMax *= dAxisScale
                dVI *= dAxisScale

                sPosUnit = "0"                                  ' set for no decimals

            ' Revs, RPM and degrees divide motor steps by MA_STPS_REV. The encoder scale is only
            ' used for counts.
            Case 1                                  ' 1=revs

                dDistAccel /= MA_STPS_REV
                dDistSlew /= MA_STPS_REV
                dDistDecel /= MA_STPS_REV

                dVMax /= MA_STPS_REV
                dVI /= MA_STPS_REV

                sPosUnit = "0.000"                                   ' set for actual decimals

            Case 2                                  ' 2=RPM

                dDistAccel /= MA_STPS_REV
                dDistSlew /= MA_STPS_REV
                dDistDecel /= MA_STPS_REV

                ' Velocity is multiplied by 60 for RPM. For example, 51200 steps/s at 51200
                ' steps/rev is 1 rev/s, which is 60 RPM.
                dVMax = (dVMax / MA_STPS_REV) * 60.0
                dVI = (dVI / MA_STPS_REV) * 60.0

                sPosUnit = "0.000"                                 ' set for actual decimals

            Case 3                                  '3=degs
                dDistAccel = (dDistAccel / MA_STPS_REV) * 360.0
                dDistSlew = (dDistSlew / MA_STPS_REV) * 360.0
                dDistDecel = (dDistDecel / MA_STPS_REV) * 360.0

                dVMax = (dVMax / MA_STPS_REV) * 360.0
                dVI = (dVI / MA_STPS_REV) * 360.0

                sPosUnit = "0.000"
        End Select

        Me.txtDistAccel.Text = Format(dDistAccel, sPosUnit)
        Me.txtDistSlew.Text = Format(dDistSlew, sPosUnit)
        Me.txtDistDecel.Text = Format(dDistDecel, sPosUnit)
        Me.txtDistTotal.Text = Format((dDistAccel + dDistSlew + dDistDecel), sPosUnit)

        Me.txtVF.Text = Format(dVMax, sPosUnit)
        If dVMax < dVI Then
            Me.txtVF.BackColor = System.Drawing.Color.MistyRose
            TT.SetToolTip(Me.txtVF, "Warning! VF < VI; therfore no A or D Ramps")
        Else
            Me.txtVF.BackColor = System.Windows.Forms.Control.DefaultBackColor
            TT.SetToolTip(Me.txtVF, vbNullChar)
        End If

        ' The tweak factor fields are shown only in factory mode, with S-curves on and tweaks
        ' enabled.
        If bFactory And ckbSCurves.Checked And bTweaks Then
            Me.txtAFactor.Text = dAFactor.ToString()
            Me.txtDFactor.Text = dDFactor.ToString()
            Show_Hide_Tweaks(True)
        Else
            Show_Hide_Tweaks(False)
        End If

        '=======================================================================
        ' now graph as requested
        '=======================================================================
        dTimeElapsed = 0.0
        chartTemp = chrtMotion
        For k = 0 To 2
            chartTemp.Series.Item(k).Points.Clear()
            chartTemp.Series.Item(k).ToolTip = "#VAL : #VALX"
        Next

        areaTemp = chartTemp.ChartAreas.Item(0)
        Select Case MA_GRAPH                        'graph data based on selection
            Case 0                                  'position v velocity
                ' For moves of 1 unit or less, the axis gets a fixed maximum and a fine interval.
                ' Larger moves leave the maximum to the chart.
                If (dDistAccel + dDistSlew + dDistDecel) <= 1 Then
                    areaTemp.AxisX.Maximum = dDistAccel + dDistSlew + dDistDecel
                    areaTemp.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount

                    If areaTemp.AxisX.Maximum <= 0.02 Then
                        areaTemp.AxisX.Interval = 0.002
                    Else
                        areaTemp.AxisX.Interval = 0.02
                    End If
                Else
                    areaTemp.AxisX.Maximum = Double.NaN
                    areaTemp.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.FixedCount
                    areaTemp.AxisX.Interval = 0.2
                End If

            Case 1                                  'velocity v time
                areaTemp.AxisX.Maximum = dTimeAccel + dTimeSlew + dTimeDecel
                areaTemp.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount

            Case 2
                areaTemp.AxisX.Maximum = dTimeAccel + dTimeSlew + dTimeDecel
                areaTemp.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount

        End Select
        areaTemp.AxisX.Minimum = 0
        areaTemp.AxisY.Minimum = 0
        chrtMotion.Series.Item(0).Points.AddXY(1, 0)
        chrtMotion.Series.Item(1).Points.AddXY(1, 0)
        chrtMotion.Series.Item(2).Points.AddXY(1, 0)

        ' The loop runs up to and including MotTmrMaxCt, so the closing point is plotted as well.
        For MotTmrCntr = 0 To MotTmrMaxCt

            ' Coloring puts accel points 0 to 255 in series 1. Points 256 to 511 go to series 2
            ' only if a slew phase pushed the count past 512; otherwise they are decel and go to
            ' series 0.
            If MA_COLOR Then                                    'colorize graph
                If MotTmrCntr < 256 Then                        'here on the first 255 points
                    iSeries = 1
                ElseIf MotTmrCntr < 512 Then
                    If MotTmrMaxCt > 512 Then
                        iSeries = 2
                    Else
                        iSeries = 0
                    End If
                Else
                    iSeries = 0
                End If
            Else
                iSeries = 1
            End If

            Select Case MA_UNITS
                Case 0                                  'cts

                    dAxisPosData = lPAxis(MotTmrCntr)   '  set the data
                    dAxisVelData = lVAxis(MotTmrCntr)

                Case 1                                  'revs
                    dAxisPosData = lPAxis(MotTmrCntr) / MA_STPS_REV
                    dAxisVelData = lVAxis(MotTmrCntr) / MA_STPS_REV

                Case 2
                    dAxisPosData = lPAxis(MotTmrCntr) / MA_STPS_REV
                    dAxisVelData = (lVAxis(MotTmrCntr) / MA_STPS_REV) * 60

                Case 3                                   'degs
                    dAxisPosData = (lPAxis(MotTmrCntr) / MA_STPS_REV) * 360
                    dAxisVelData = (lVAxis(MotTmrCntr) / MA_STPS_REV) * 360

            End Select
            ' The elapsed time already holds one step increment at the first point.
            dTimeElapsed += fTAxis(MotTmrCntr)

            Select Case MA_GRAPH
                Case 0
                    chrtMotion.Series.Item(iSeries).Points.AddXY(dAxisPosData, dAxisVelData)
                    chrtMotion.Series.Item(iSeries).ToolTip = "#VAL : #VALX"

                Case 1

                    chrtMotion.Series.Item(iSeries).Points.AddXY(dTimeElapsed, dAxisVelData)
                    chrtMotion.Series.Item(iSeries).ToolTip = "#VAL : #VALX"

                Case 2

                    chrtMotion.Series.Item(iSeries).Points.AddXY(dTimeElapsed, dAxisPosData)
                    chrtMotion.Series.Item(iSeries).ToolTip = "#VAL : #VALX"
            End Select
        Next MotTmrCntr

        areaTemp = Nothing
        chartTemp = Nothing

    End Sub

    ''' <summary>
    ''' Loads stored set iDataPtr into the globals, menus and controls, then graphs it once at the
    ''' end.
    ''' </summary>
    Private Sub Fill_Data_Fields(iDataPtr As Integer)
        '-------------------------------------------------------------------------------
        'The index passed is the desired Control Stuct index to get the data from
        '-------------------------------------------------------------------------------
        bFilling = True                                                 'true so leave until after is filled
        ' All menu checks are cleared first, so only the stored choices end up checked.
        Me.mnuVelVsPos.Checked = False
        Me.mnuVelVsTime.Checked = False
        Me.mnuPosVsTime.Checked = False
        Me.mnuCts.Checked = False
        Me.mnuRevs.Checked = False
        Me.mnuRPM.Checked = False
        Me.mnuDegs.Checked = False
        Me.mnuLMD.Checked = False
        Me.mnuLMM.Checked = False
        Me.mnuMDrive.Checked = False
        Me.mnuEncEn.Checked = False

        With MA_StoredSettings(iDataPtr)                                'for convenience
            '=======================index to steps/rev from table
            cboStpsRev.SelectedIndex = .MS                  '0 then steps

            MA_UNITS = .UNITS                               'get data
            Select Case .UNITS
                Case 0
                    Me.mnuCts.Checked = True
                Case 1
                    Me.mnuRevs.Checked = True
                Case 2
                    Me.mnuRPM.Checked = True
                Case 3
                    Me.mnuDegs.Checked = True
            End Select
            RestoreMtrCts(iDataPtr)                         'get motor counts

            MA_SA = .SA
            txtStpAngle.Text = MA_SA.ToString()            'step angle

            MA_MS = .MS
            cboStpsRev.SelectedIndex = MA_MS          '0 then steps

            MA_SEPS = .SEPS                                     'format force seps
            Me.mnuThousands.Checked = MA_SEPS

            MA_COLOR = .COLOR
            Me.mnuColorize.Checked = MA_COLOR

            MA_GRAPH = .GRAPH
            Select Case .GRAPH
                Case 0
                    Me.mnuVelVsPos.Checked = True
                Case 1
                    Me.mnuVelVsTime.Checked = True
                Case 2
                    Me.mnuPosVsTime.Checked = True
            End Select

            MA_ENCLINES = .ENCLINES
            txtEncLines.Text = MA_ENCLINES.ToString()

            MA_ENCEN = .ENCEN                               'encoder enabled
            If .ENCEN = True Then Me.mnuEncEn.Checked = True

            MA_VM = .VM                                     'read the data
            MA_VS = .VS
            MA_VI = .VI
            MA_A = .A
            MA_D = .D
            MA_AT = .AT
            MA_DT = .DT
            MA_AJ = .AJ
            MA_DJ = .DJ
            MA_S = .S

            MA_AT = .AT
            MA_DT = .DT
            MA_AJ = .AJ
            MA_DJ = .DJ

            nudAT.Value = CDec(MA_AT)
            nudDT.Value = CDec(MA_DT)
            nudAJ.Value = CDec(MA_AJ)
            nudDJ.Value = CDec(MA_DJ)

            Fill_StpsPerRev(MA_SA)                        'get microsteps number for current revolution

            ' The encoder ratio depends on MA_STPS_REV and MA_ENCLINES, so it must follow the
            ' steps-per-rev and encoder line settings.
            MA_MTRENC = MA_STPS_REV / (MA_ENCLINES * 4)     'stps/rev to encoder - do here once

            Display_Units_MSel()                            'put data on screen from above
        End With

        ' The S-curve box is set while bFilling is still True. Graphing is then run once,
        ' explicitly, at the end.
        ckbSCurves.Checked = MA_StoredSettings(iDataPtr).SCurve 'S Curves choice
        bFilling = False                                    'false so we can graph - does skip with S Curves so we pick it up below

        With MA_StoredSettings(iDataPtr)                    '=======================drive type
            MA_DRVTYP = .DRVTYP                             'restore drvtyp

            Select Case .DRVTYP
                Case 1
                    Me.mnuLMD.Checked = True
                Case 4
                    Me.mnuLMM.Checked = True
                Case 6                                      'MDrive Macro Pac
                    Me.mnuMDrive.Checked = True
                ' Unknown drive types check the LMD menu item, but MA_DRVTYP keeps the stored
                ' value.
                Case Else
                    Me.mnuLMD.Checked = True                        'leave it a 1 - default
            End Select
        End With
        Graph_Motion()                                      'to show ramp on chart

    End Sub

    ''' <summary>
    ''' Appends the current settings as a new last set. Slots run from 1 to MA_SS_Ct, and index 0 is
    ''' never filled here.
    ''' </summary>
    Private Sub btnStore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStore.Click
        '-------------------------------------------------------------------------------
        ' store the current settings at the end of the stored list
        '-------------------------------------------------------------------------------
        MA_SS_Ct += 1                                       'get the new last one
        ' Preserve keeps the sets already stored while the array grows by one.
        ReDim Preserve MA_StoredSettings(MA_SS_Ct)          'get room nicely
        MA_StoredSettings(MA_SS_Ct) = New MTN_ANALYZER      'get memory for it

        ' Maximum is raised before Value is set, so the new index is within range.
        hsbStored.Maximum = MA_SS_Ct                        'make sure pointer is one greater well unless 0
        hsbStored.Minimum = 1
        MA_SS_Ptr = MA_SS_Ct                                'make sure pointer points to the end
        hsbStored.Value = MA_SS_Ptr                         'move slider
        lblStore.Text = MA_SS_Ptr.ToString() & " / " & MA_SS_Ct.ToString()  'get newest data on display

        With MA_StoredSettings(MA_SS_Ct)                     'for convenience
            .VM = CType(Me.nudVM.Value, Double)
            .VS = CType(Me.nudVS.Value, Double)
            .VI = CType(Me.nudVI.Value, Double)
            .A = CType(Me.nudA.Value, Double)
            .D = CType(Me.nudD.Value, Double)
            .SCurve = Me.ckbSCurves.Checked
            ' The times and jerks are stored as whole numbers, so any fraction in the updown value
            ' is rounded.
            .AT = CType(Me.nudAT.Value, Int32)
            .DT = CType(Me.nudDT.Value, Int32)
            .AJ = CType(Me.nudAJ.Value, Int32)
            .DJ = CType(Me.nudDJ.Value, Int32)
            .S = CType(Me.nudDist_Pos.Value, Double)
            .MS = MA_MS
            .UNITS = MA_UNITS
            .GRAPH = MA_GRAPH
            .ENCLINES = MA_ENCLINES
            .ENCEN = MA_ENCEN
            .DRVTYP = MA_DRVTYP
            .SA = MA_SA
            .COLOR = MA_COLOR
            .SEPS = MA_SEPS
        End With
    End Sub

    Private Sub btnCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculate.Click
        Graph_Motion()
    End Sub

    Private Sub btnDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefaults.Click
        Call Me.SetDefaults()
        Call Me.Graph_Motion()
    End Sub

    Private Sub chrtMotion_GetToolTipText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles chrtMotion.GetToolTipText

        Dim result As System.Windows.Forms.DataVisualization.Charting.HitTestResult

        ' Over an axis or tick mark, the same spot is hit-tested again for a data point, and that
        ' point is shown as "Y : X".
        Select Case e.HitTestResult.ChartElementType

            Case System.Windows.Forms.DataVisualization.Charting.ChartElementType.Axis, System.Windows.Forms.DataVisualization.Charting.ChartElementType.TickMarks
                result = chrtMotion.HitTest(e.X, e.Y, System.Windows.Forms.DataVisualization.Charting.ChartElementType.DataPoint)

                If result.ChartElementType = System.Windows.Forms.DataVisualization.Charting.ChartElementType.DataPoint Then
                    e.Text = result.Series.Points(result.PointIndex).YValues(0).ToString() + " : " + result.Series.Points(result.PointIndex).XValue.ToString()
                End If
        End Select

    End Sub

    Private Sub hsbStored_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles hsbStored.Scroll
        '-------------------------------------------------------------------------------
        ' scroll stored data up or down
        '-------------------------------------------------------------------------------
        If e.NewValue > 0 And e.NewValue <> e.OldValue Then
            MA_SS_Ptr = e.NewValue                      'point to new one
            lblStore.Text = MA_SS_Ptr.ToString() & " / " & MA_SS_Ct.ToString()  'get newest data on display
            Fill_Data_Fields(MA_SS_Ptr)                 'do all special first
        End If  'is it next or previous

    End Sub
End Class
