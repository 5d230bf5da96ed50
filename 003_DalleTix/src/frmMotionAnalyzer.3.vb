' Motion analyzer form that converts the user's velocity, acceleration, deceleration and distance
' inputs into motor counts and redraws a motion graph when an input changes. On load it either
' restores a stored setting set through Fill_Data_Fields, or rebuilds the drive, encoder, unit and
' graph menus from the MA_ module values and converts them with RestoreMtrCts and ConvertToMtrCts.
' The velocity, distance, acceleration and deceleration handlers exit while bSetting is True,
' convert their own box into an mcts field, and call Graph_Motion only once bLoaded is set and
' bFilling is clear. The velocity and distance handlers also colour out-of-range boxes red. The
' acceleration and deceleration tables from Fill_SCurve_AD_Table are rebuilt whenever
' acceleration, deceleration, distance or the S-curve inputs change.
Partial Public Class frmMotionAnalyzer
	Inherits System.Windows.Forms.Form

    Private Sub frmMotionAnalyzer_Load(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) Handles MyBase.Load

		' bSCurves controls only whether the checkbox is visible; its checked state comes from
		' MA_SC near the end of the load.
		If bSCurves Then
			ckbSCurves.Visible = True
		End If
		' Mono's text boxes bring a menu of their own that hides the result and input menus
		For Each C As Control In gbxResults.Controls.Cast(Of Control).Concat(gbxData.Controls.OfType(Of NumericUpDown).SelectMany(Function(N) N.Controls.Cast(Of Control)))
			C.ContextMenu = Nothing
		Next
		' Mono closes no owned form before its owner: close with it, so that quitting keeps the settings
		AddHandler frmDalleTix.FormClosing, Sub(o, ev) If Not ev.Cancel And Not IsDisposed Then Close()
		ClearResults()
		Me.Left = MA_LEFT
		Me.Top = MA_TOP
		mnuColorize.Checked = MA_COLOR
		mnuThousands.Checked = MA_SEPS

        ' A positive MA_SS_Ct means stored setting sets exist. The pointer is moved from 0 to 1 so
        ' the label (e.g. "1 / 3") and the scroll bar, whose range is 1 to MA_SS_Ct, both get a
        ' valid position.
        If MA_SS_Ct > 0 Then
            If MA_SS_Ptr = 0 Then MA_SS_Ptr = 1
            lblStore.Text = MA_SS_Ptr.ToString() & " / " & MA_SS_Ct.ToString()
            If MA_SS_Ct > 0 Then
                With Me.hsbStored
                    .Minimum = 1
                    .Maximum = MA_SS_Ct
                    .Value = MA_SS_Ptr
                End With
            End If
            ' bSetting is cleared here, so ValueChanged handlers fired while Fill_Data_Fields runs
            ' are not skipped by their bSetting test.
            bSetting = False
            Fill_Data_Fields(MA_SS_Ptr)
        Else
            ' bFilling stays True while the menus and the steps-per-revolution list are set up, so
            ' handlers that test it do not redraw the graph during setup.
            bFilling = True
            ' MA_DRVTYP picks the encoder line count: 1000 for type 1 and any unlisted type,
            ' MA_LMMENCLINES for type 4 (the only case that enables the encoder-lines and
            ' step-angle menus), and 512 for type 6.
            Select Case MA_DRVTYP
                Case 1
                    mnuEncLines.Enabled = False
                    MA_ENCLINES = 1000
                    mnuLMD.Checked = True
                Case 4
                    mnuLMM.Checked = True
                    MA_ENCLINES = MA_LMMENCLINES
                    mnuStpAngle.Enabled = True
                    mnuEncLines.Enabled = True
                Case 6 ' M-Drive
                    mnuEncLines.Enabled = False
                    MA_ENCLINES = 512
                    mnuMDrive.Checked = True
                Case Else
                    'default 1000 line encoder
                    mnuEncLines.Enabled = False
                    MA_ENCLINES = 1000
                    mnuLMD.Checked = True
            End Select
            txtEncLines.Text = MA_LMMENCLINES.ToString()
            txtStpAngle.Text = MA_SA.ToString()
            Call Fill_StpsPerRev(MA_SA)
            cboStpsRev.SelectedIndex = MA_MS
            Select Case MA_UNITS
                Case 0
                    mnuCts.Checked = True
                Case 1
                    mnuRevs.Checked = True
                Case 2
                    mnuRPM.Checked = True
                Case 3
                    mnuDegs.Checked = True
            End Select
            Select Case MA_GRAPH
                Case 0
                    mnuVelVsPos.Checked = True
                Case 1
                    mnuVelVsTime.Checked = True
                Case 2
                    mnuPosVsTime.Checked = True
            End Select
            SetGraph(MA_GRAPH)
            If MA_ENCEN Then
                mnuEncEn.Checked = True
            Else
                mnuEncEn.Checked = False
            End If

            ' Steps per revolution divided by encoder counts per revolution, at four counts per
            ' line; e.g. 51200 steps and 1000 lines give 51200 / 4000 = 12.8. This must be set
            ' before RestoreMtrCts, because ConvertToMtrCts multiplies by it when the encoder is
            ' enabled and units are counts.
            MA_MTRENC = MA_STPS_REV / (MA_ENCLINES * 4)
            bFilling = False

            RestoreMtrCts(-1)

            Call Display_Units_MSel()

            ' bLoaded is still False here, so each assignment lets its ValueChanged handler
            ' refresh the mcts value and colour but not draw the graph, unless bSetting makes the
            ' handler exit.
            nudVI.Value = MA_VI
            nudVM.Value = MA_VM
            nudVS.Value = MA_VS
            nudA.Value = MA_A
            nudD.Value = MA_D
            nudAT.Value = MA_AT
            nudDT.Value = MA_DT
            nudAJ.Value = MA_AJ
            nudDJ.Value = MA_DJ
            ' The table fill uses MA_AT and MA_AJ only when S-curves are on. Otherwise it gets 1
            ' and 0, the values SetDefaults assigns to MA_AT and MA_AJ.
            If ckbSCurves.Checked Then
                'us Toolstart Up module version of this function to 
                'fill module default SC table variables
                Call Fill_SCurve_AD_Table(True, mctsA, MA_AT, MA_AJ)
                Call Fill_SCurve_AD_Table(False, mctsD, MA_DT, MA_DJ)
            Else
                Call Fill_SCurve_AD_Table(True, mctsA, 1, 0)
                Call Fill_SCurve_AD_Table(False, mctsD, 1, 0)
            End If
        End If
        'make sure no tweak numberics are null
        MA_ATweak(1) = 0
        ' The tweak tables are indexed 1 to 4 by the AT and DT boxes, so those boxes must hold a
        ' value in that range for the lookups below.
        MA_ATweak(2) = 0.0167
        MA_ATweak(3) = 0.0182
        MA_ATweak(4) = 0
        nudATweak.Value = MA_ATweak(nudAT.Value)
        MA_DTweak(1) = 0
        MA_DTweak(2) = 0.0167
        MA_DTweak(3) = 0.0182
        MA_DTweak(4) = 0
        nudDTweak.Value = MA_DTweak(nudDT.Value)
        nudDist_Pos.Value = MA_S
        ' Forcing the box unchecked first means that assigning MA_SC = True raises CheckedChanged,
        ' which shows the S-curve inputs and sets their tooltips. Its own graph call is skipped
        ' because bLoaded is still False, hence the explicit Graph_Motion next.
        ckbSCurves.CheckState = CheckState.Unchecked
        ckbSCurves.Checked = MA_SC
        Call Graph_Motion()
		' bLoaded is set last, so no handler redraws the graph before every input above is in
		' place.
		bLoaded = True

	End Sub
	''' <summary>
	''' A negative pointer converts the current MA_ values. Any other pointer first copies the drive
	''' type, step angle, microstep index and encoder settings from that stored set, then recomputes
	''' MA_STPS_REV and MA_MTRENC, because ConvertToMtrCts reads them.
	''' </summary>
	Private Sub RestoreMtrCts(ByVal iRstPtr As Integer)
		If iRstPtr < 0 Then
			Call SetGraph(MA_GRAPH)
			mctsA = ConvertToMtrCts(MA_A)
			mctsD = ConvertToMtrCts(MA_D)
			mctsVM = ConvertToMtrCts(MA_VM)
			mctsVI = ConvertToMtrCts(MA_VI)
			mctsVS = ConvertToMtrCts(MA_VS)
			' In RPM units the distance is multiplied by 60 to cancel the divide by 60 in
			' ConvertToMtrCts, so it is treated as revolutions: 2 gives 2 × 60 × steps per rev /
			' 60, which is two revolutions of steps.
			If MA_UNITS = 2 Then
				mctsP = ConvertToMtrCts(MA_S * 60)
			Else
				mctsP = ConvertToMtrCts(MA_S)
			End If
		Else
			Call SetGraph(MA_StoredSettings(iRstPtr).GRAPH)
			MA_DRVTYP = MA_StoredSettings(iRstPtr).DRVTYP
			MA_SA = MA_StoredSettings(iRstPtr).SA
			MA_MS = MA_StoredSettings(iRstPtr).MS
			MA_ENCEN = MA_StoredSettings(iRstPtr).ENCEN
			MA_ENCLINES = MA_StoredSettings(iRstPtr).ENCLINES
			' 360 / step angle gives full steps per revolution (200 at 1.8 degrees), which is then
			' multiplied by the microstep multiplier from MSELs.
			MA_STPS_REV = MSELs(MA_MS) * (360 / MA_SA)
			MA_MTRENC = MA_STPS_REV / (MA_ENCLINES * 4)
			mctsA = ConvertToMtrCts(MA_StoredSettings(iRstPtr).A)
			mctsD = ConvertToMtrCts(MA_StoredSettings(iRstPtr).D)
			mctsVM = ConvertToMtrCts(MA_StoredSettings(iRstPtr).VM)
			mctsVI = ConvertToMtrCts(MA_StoredSettings(iRstPtr).VI)
			mctsVS = ConvertToMtrCts(MA_StoredSettings(iRstPtr).VS)
			If MA_UNITS = 2 Then
				mctsP = ConvertToMtrCts(MA_StoredSettings(iRstPtr).S * 60)
			Else
				mctsP = ConvertToMtrCts(MA_StoredSettings(iRstPtr).S)
			End If
		End If
	End Sub
	Private Sub ClearResults()
		txtTimeAccel.Text = ""
		txtTimeSlew.Text = ""
		txtTimeDecel.Text = ""
		txtTimeTotal.Text = ""
		txtVF.Text = ""
		txtDistAccel.Text = ""
		txtDistSlew.Text = ""
		txtDistDecel.Text = ""
		txtDistTotal.Text = ""
	End Sub
	''' <summary>
	''' Resets the MA_ values and menus to a 1.8 degree, microstep index 19, counts-unit,
	''' velocity-versus-position setup with the encoder off. It then rebuilds the motor counts,
	''' S-curve tables and graph, but does not write the defaults into the numeric boxes.
	''' </summary>
	Private Sub SetDefaults()
		mnuVelVsPos.Checked = False
		mnuVelVsTime.Checked = False
		mnuPosVsTime.Checked = False
		mnuCts.Checked = False
		mnuRevs.Checked = False
		mnuRPM.Checked = False
		mnuDegs.Checked = False
		MA_D_S = New MA_DATA_SETTINGS
		MA_A = 1000000
		MA_D = 1000000
		MA_VI = 1000
		MA_VM = 768000
		MA_VS = 0
		MA_S = 51200
		MA_AT = 1
		MA_AJ = 0
		MA_DT = 1
		MA_DJ = 0
		MA_SC = False
		MA_SA = 1.8
		MA_COLOR = False
		mnuColorize.Checked = False
		MA_SEPS = False
		mnuLMD.Checked = True
		mnuThousands.Checked = False
		mnuEncEn.Checked = False
		MA_ENCEN = False
		mnuEncEn.Checked = False
		MA_ENCLINES = 1000
		mnuVelVsPos.Checked = True
		MA_GRAPH = 0
		' This first fill still uses the previous MA_MS, and the second fill after MA_MS = 19 sets
		' MA_STPS_REV for the new index. With MA_UNITS 0 and the encoder off, RestoreMtrCts
		' returns the values unchanged, so the stale MA_STPS_REV between the two fills does not
		' affect it.
		Call Fill_StpsPerRev(MA_SA)
		cboStpsRev.SelectedIndex = 19
		MA_MS = 19
		mnuCts.Checked = True
		mnuLMM.Checked = False
		mnuMDrive.Checked = False
		mnuLMD.Checked = True
		MA_UNITS = 0
		Call RestoreMtrCts(-1)
		Call Fill_StpsPerRev(MA_SA)
		MA_MTRENC = MA_STPS_REV / (MA_ENCLINES * 4)
		Call Display_Units_MSel()
		If ckbSCurves.Checked Then
			Call Fill_SCurve_AD_Table(True, mctsA, MA_AT, MA_AJ)
			Call Fill_SCurve_AD_Table(False, mctsD, MA_DT, MA_DJ)
		Else
			Call Fill_SCurve_AD_Table(True, mctsA, 1, 0)
			Call Fill_SCurve_AD_Table(False, mctsD, 1, 0)
		End If
		MA_ATweak(1) = 0
		MA_ATweak(2) = 0.0167
		MA_ATweak(3) = 0.018
		MA_ATweak(4) = 0
		nudATweak.Value = MA_ATweak(nudAT.Value)
		MA_DTweak(1) = 0
		MA_DTweak(2) = 0.0167
		MA_DTweak(3) = 0.018
		MA_DTweak(4) = 0
		nudDTweak.Value = MA_DTweak(nudDT.Value)
		Call Graph_Motion()
	End Sub
	
    ''' <summary>
    ''' Counts pass through unchanged, or are multiplied by MA_MTRENC when the encoder is enabled.
    ''' Revolutions are multiplied by steps per rev, RPM is also divided by 60 to give a per-second
    ''' rate, and degrees are divided by 360; e.g. 90 degrees at 51200 steps per rev gives 12800.
    ''' Any other MA_UNITS value returns the input unchanged.
    ''' </summary>
    Private Function ConvertToMtrCts(ByVal dValue As Double) As Double
        Dim dTmp As Double
        dTmp = dValue ' default is to covert to cts
        Select Case MA_UNITS
            Case 0
                If MA_ENCEN Then
                    dTmp = dValue * MA_MTRENC
                Else
                    dTmp = dValue
                End If
            Case 1
                dTmp = dValue * MA_STPS_REV
            Case 2 ' reuses stps_rev member as you can't use min stepangle with RPM option
                dTmp = (dValue * MA_STPS_REV) / 60
            Case 3
                dTmp = (dValue * MA_STPS_REV) / 360
        End Select
		Return dTmp
	End Function

	Private Sub Fill_StpsPerRev(ByRef SA As Double)
		Dim i As Integer
		' With the encoder enabled, the list and MA_STPS_REV are left as they are.
		If Not MA_ENCEN Then
			With cboStpsRev.Items
				.Clear()
				' Lists all 20 MSELs entries as steps per revolution, with the multiplier in
				' brackets. MA_MS must be within 0 to 19 for the selection below.
				For i = 0 To 19
					.Add(Format(MSELs(i) * (360 / SA), "0.#") & " (" & MSELs(i).ToString & ")")
				Next
			End With
			bFilling = True
			cboStpsRev.SelectedIndex = MA_MS
			bFilling = False
			MA_STPS_REV = MSELs(MA_MS) * (360 / SA)
		End If
	End Sub
	Private Function bVelocityError(ByVal Vel As Double) As Boolean
		Dim bError As Boolean
		bError = False
		' The limit is 10000 full steps per second scaled by the microstep multiplier. At 200 full
		' steps per revolution that is 50 revolutions per second, the 3000 RPM named in the
		' tooltips.
		If Vel > (10000 * MSELs(MA_MS)) Then
			bError = True
		End If
		Return bError
	End Function
	Private Sub nudNUD_MouseDown(ByVal sender As Object, _
								ByVal e As System.Windows.Forms.MouseEventArgs) Handles nudDist_Pos.MouseDown, _
	nudD.MouseDown, nudA.MouseDown, nudVI.MouseDown, nudVS.MouseDown, nudVM.MouseDown
		SelectedNud = sender
	End Sub
	Private Sub nudVM_ValueChanged(ByVal sender As System.Object, _
								   ByVal e As System.EventArgs) Handles nudVM.ValueChanged
		If bSetting Then
			Exit Sub
		End If
		mctsVM = ConvertToMtrCts(nudVM.Value)
		' Limits are checked in motor counts. 2560000 is the ceiling and VM must exceed VI; only
		' after both pass is the microstep-dependent velocity limit tested.
		If mctsVM > 2560000 Or mctsVM <= mctsVI Then
			Me.nudVM.ForeColor = Color.Red
			TT.SetToolTip(nudVM, "VM > 2560000 or VM <= VI")
		Else
			If bVelocityError(mctsVM) Then
				Me.nudVM.ForeColor = Color.Red
				TT.SetToolTip(nudVM, "VM Exceeds 3000 RPM; Lower VM or Raise MS")
			Else
				Me.nudVM.ForeColor = Color.Black
				' Setting the tooltip to a null character clears the warning.
				TT.SetToolTip(nudVM, vbNullChar)
				' VI's warning also depends on VM, so it is re-evaluated here to set or clear VI's
				' colour after VM changes.
				If mctsVI > 2560000 Or mctsVI >= mctsVM Then
					Me.nudVI.ForeColor = Color.Red
					TT.SetToolTip(nudVI, "VI > 2560000 or VI >= VM")
				Else
					Me.nudVI.ForeColor = Color.Black
					TT.SetToolTip(nudVI, vbNullChar)
				End If
				' The graph is redrawn only when VM passes every check; an invalid value triggers
				' no redraw.
				If nudDist_Pos.Value <> 0 Then
					If bLoaded And Not bFilling Then Call Graph_Motion()
				End If
			End If
		End If
	End Sub

    Private Sub nudVS_ValueChanged(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles nudVS.ValueChanged
        If bSetting Then
            Exit Sub
        End If
        mctsVS = ConvertToMtrCts(nudVS.Value)
        ' VS has only the ceiling and velocity-limit checks, with no ordering against VI or VM.
        If mctsVS > 2560000 Then
            Me.nudVS.ForeColor = Color.Red
            TT.SetToolTip(nudVS, "VS > 2560000")
        Else
            If bVelocityError(mctsVS) Then
                Me.nudVS.ForeColor = Color.Red
                TT.SetToolTip(nudVS, "VS Exceeds 3000 RPM; Lower VS or Raise MS")
            Else
                Me.nudVS.ForeColor = Color.Black
                TT.SetToolTip(nudVS, vbNullChar)
                If bLoaded And Not bFilling Then Call Graph_Motion()
            End If
        End If
    End Sub
    Private Sub nudVI_ValueChanged(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles nudVI.ValueChanged
        If bSetting Then
            Exit Sub
        End If
        mctsVI = ConvertToMtrCts(nudVI.Value)
        If mctsVI > 2560000 Or mctsVI >= mctsVM Then
            Me.nudVI.ForeColor = Color.Red
            TT.SetToolTip(nudVI, "VI > 2560000 or VI >= VM")
        Else
            If bVelocityError(mctsVI) Then
                Me.nudVI.ForeColor = Color.Red
                TT.SetToolTip(nudVI, "VI Exceeds 3000 RPM; Lower VI or Raise MS")
            Else
                Me.nudVI.ForeColor = Color.Black
                TT.SetToolTip(nudVI, vbNullChar)
                ' Mirrors the VM handler, so VM's colour follows the new VI.
                If mctsVM > 2560000 Or mctsVI >= mctsVM Then
                    Me.nudVM.ForeColor = Color.Red
                    TT.SetToolTip(nudVM, "VM > 2560000 or VM <= VI")
                Else
                    Me.nudVM.ForeColor = Color.Black
                    TT.SetToolTip(nudVM, vbNullChar)
                End If
                If bLoaded And Not bFilling Then Call Graph_Motion()
            End If
        End If
    End Sub
    Private Sub nudDist_Pos_ValueChanged(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles nudDist_Pos.ValueChanged
        If bSetting Then
            Exit Sub
        End If
		' A zero or negative distance only turns the box red. mctsP and the tables keep their
		' previous values and no graph is drawn.
		If nudDist_Pos.Value > 0 Then
			Me.nudDist_Pos.ForeColor = Color.Black
			If mnuRPM.Checked Then
				mctsP = ConvertToMtrCts(nudDist_Pos.Value * 60)
			Else
				mctsP = ConvertToMtrCts(nudDist_Pos.Value)
			End If
			' The tables are rebuilt with the current mctsA and mctsD. With S-curves on, the
			' strings returned by the fill become the AT and DT tooltips.
			If Not ckbSCurves.Checked Then
				Call Fill_SCurve_AD_Table(True, mctsA, 1, 0)
				Call Fill_SCurve_AD_Table(False, mctsD, 1, 0)
			Else
				TT.SetToolTip(nudAT, Fill_SCurve_AD_Table(True, mctsA, nudAT.Value, nudAJ.Value))
				TT.SetToolTip(nudDT, Fill_SCurve_AD_Table(False, mctsD, nudDT.Value, nudDJ.Value))
			End If
			If bLoaded And Not bFilling Then Call Graph_Motion()
		Else
			Me.nudDist_Pos.ForeColor = Color.Red
		End If
	End Sub
	Private Sub nudA_D_Changed(ByVal sender As System.Object, _
							   ByVal e As System.EventArgs) Handles nudD.ValueChanged, nudA.ValueChanged
		If bSetting Then Exit Sub
		' The fourth character of the control name tells the boxes apart: nudA gives "A" and nudD
		' gives "D". Renaming the controls would break this test.
		If Mid(sender.name, 4, 1) = "A" Then
			mctsA = ConvertToMtrCts(CDbl(sender.value))
		Else
			mctsD = ConvertToMtrCts(CDbl(sender.value))
		End If
		If Not ckbSCurves.Checked Then
			Call Fill_SCurve_AD_Table(True, mctsA, 1, 0)
			Call Fill_SCurve_AD_Table(False, mctsD, 1, 0)
		Else
			TT.SetToolTip(nudAT, Fill_SCurve_AD_Table(True, mctsA, nudAT.Value, nudAJ.Value))
			TT.SetToolTip(nudDT, Fill_SCurve_AD_Table(False, mctsD, nudDT.Value, nudDJ.Value))
		End If
		If bLoaded And Not bFilling Then Call Graph_Motion()
	End Sub
	Private Sub nudValueChanged(ByVal sender As System.Object, _
								ByVal e As System.EventArgs) Handles nudDJ.ValueChanged, nudAJ.ValueChanged, nudDT.ValueChanged, nudAT.ValueChanged
		If bSetting Then Exit Sub
		' With S-curves off, changes to these boxes only lead to a redraw.
		If ckbSCurves.Checked Then
			bDblTweak = True ' use to prevent double execution b/c value change causes tweaks to change
			' The same name test applies here: nudAT and nudAJ give "A", nudDT and nudDJ give "D".
			' Either change reloads the tweak box from the table entry for the current AT or DT
			' value.
			If Mid(sender.name, 4, 1) = "A" Then
				nudATweak.Value = MA_ATweak(nudAT.Value)
				TT.SetToolTip(nudAT, Fill_SCurve_AD_Table(True, mctsA, nudAT.Value, nudAJ.Value))
			Else
				nudDTweak.Value = MA_DTweak(nudDT.Value)
				TT.SetToolTip(nudDT, Fill_SCurve_AD_Table(False, mctsD, nudDT.Value, nudDJ.Value))
			End If
			bDblTweak = False
		End If
		If bLoaded And Not bFilling Then Call Graph_Motion()

	End Sub
	''' <summary>
	''' The factor text is refreshed from dAFactor and dDFactor whether the boxes are being shown or
	''' hidden.
	''' </summary>
	Private Sub Show_Hide_Tweaks(ByVal bShow As Boolean)

		txtAFactor.Text = dAFactor.ToString()
		txtDFactor.Text = dDFactor.ToString()
		txtAFactor.Visible = bShow
		txtDFactor.Visible = bShow
		lblAF.Visible = bShow
		lblDF.Visible = bShow
		nudATweak.Visible = bShow
		nudDTweak.Visible = bShow

	End Sub
    Private Sub ckbSCurves_CheckedChanged(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles ckbSCurves.CheckedChanged
        If ckbSCurves.Checked Then
            lblAT.Visible = True
            lblDT.Visible = True
            lblAJ.Visible = True
            lblDJ.Visible = True
            nudAT.Visible = True
            nudDT.Visible = True
            nudAJ.Visible = True
            nudDJ.Visible = True
            ' The tweak boxes appear only when bTweaks is set, but unchecking always hides them.
            If bTweaks Then
                nudATweak.Visible = True
                nudDTweak.Visible = True
            End If
            TT.SetToolTip(nudAT, Fill_SCurve_AD_Table(True, mctsA, nudAT.Value, nudAJ.Value))
            TT.SetToolTip(nudDT, Fill_SCurve_AD_Table(False, mctsD, nudDT.Value, nudDJ.Value))
        Else
            lblAT.Visible = False
            lblDT.Visible = False
            lblAJ.Visible = False
            lblDJ.Visible = False
            nudAT.Visible = False
            nudDT.Visible = False
            nudAJ.Visible = False
            nudDJ.Visible = False
            nudATweak.Visible = False
            nudDTweak.Visible = False
            ' When unchecked, the tables are rebuilt with 1 and 0 instead of the AT/AJ and DT/DJ
            ' box values.
            TT.SetToolTip(nudAT, Fill_SCurve_AD_Table(True, mctsA, 1, 0))
            TT.SetToolTip(nudDT, Fill_SCurve_AD_Table(False, mctsD, 1, 0))
        End If
        ' Unlike the value handlers, this one ignores bFilling and redraws whenever the form has
        ' loaded.
        If bLoaded Then Call Graph_Motion()
    End Sub
	Private Sub Graph_Motion()
		' A zero distance skips Change_Position entirely.
		If nudDist_Pos.Value = 0 Then Exit Sub
		Call Change_Position()
	End Sub
    Private Sub btnDone_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnDone.Click
        ' Disposing closes the form, and the owner's closing handler then skips it through its
        ' IsDisposed test.
        Me.Dispose()
    End Sub

End Class
