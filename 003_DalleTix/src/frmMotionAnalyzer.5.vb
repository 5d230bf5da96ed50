' Handles the motion-analyzer form's menus, spin boxes and text entries that choose units, graph
' type, step angle, encoder lines and drive type, then recomputes the shared scaling before
' redrawing. Most paths run the same sequence: update shared MA_ fields such as MA_STPS_REV and
' MA_MTRENC, call Fill_StpsPerRev to rebuild the steps-per-revolution list, call
' Display_Units_MSel to convert count-based values into display units and reset the spin-box
' ranges, then call Graph_Motion. The flags bLoaded and bFilling stop handlers from redrawing
' while the form is loading or being filled. bDblTweak stops the accel and decel tweak handlers
' from re-entering each other. Drive-type and encoder menus work in Click/CheckStateChanged pairs:
' Click sets the shared value and the Checked state, and the CheckStateChanged handler does the
' recalculation.
Option Explicit On

Imports System
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing.Imaging

Imports System.Windows.Forms.DataVisualization.Charting

Imports CommPort
Imports RTBExVB

Partial Public Class frmMotionAnalyzer
    Inherits System.Windows.Forms.Form

    'Parameters

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Empties the stored-settings history: pointer and count go to zero and the array is
        ' rebuilt with one fresh MTN_ANALYZER at index 0, so the array is never left empty.
        MA_SS_Ptr = 0
        MA_SS_Ct = 0
        ' Minimum and Maximum are set before Value so that the scrollbar range already holds 0
        ' when Value is written.
        hsbStored.Minimum = 0
        hsbStored.Maximum = 0
        hsbStored.Value = 0
        lblStore.Text = MA_SS_Ptr.ToString & " / " & MA_SS_Ct.ToString
        ReDim MA_StoredSettings(0 To MA_SS_Ct)
        MA_StoredSettings(MA_SS_Ct) = New MTN_ANALYZER
    End Sub

    ''' <summary>
    ''' Converts the count-based motion values (mctsA, mctsD, mctsVM, mctsVI, mctsVS, mctsP) into
    ''' the unit chosen by MA_UNITS and relabels every units label and the chart subtitle. It then
    ''' rebuilds the MA_D_S limits by scaling Dflt_MA_D_S and reloads the spin boxes. MA_UNITS 0 to
    ''' 3 select counts, revs, revs per minute and degrees; any other value leaves the labels blank
    ''' and MScaler at 1.
    ''' </summary>
    Private Sub Display_Units_MSel()
        Dim s_MA_Units As String = ""
        Dim s_Units As String = ""
        Dim MScaler As Double = 1.0

        Select Case MA_UNITS
            Case 0 : s_MA_Units = "CTS"
            Case 1 : s_MA_Units = "REVs (second)"
            Case 2 : s_MA_Units = "REVs (minute)"
            Case 3 : s_MA_Units = "DEGs"

        End Select
        chrtMotion.Titles("Title2").Text = s_MA_Units
        Select Case MA_UNITS
            Case 0 : s_Units = "Cts"
            Case 1 : s_Units = "Revs"
            Case 2 : s_Units = "Revs"
            Case 3 : s_Units = "Degs"
        End Select

        lblSAUnits.Text = s_Units
        lblSSUnits.Text = s_Units
        lblSDUnits.Text = s_Units
        lblTSUnits.Text = s_Units
        ' Only RPM mode (2) uses a per-minute label; every other mode appends /Sec to the distance
        ' unit, for example Degs/Sec.
        lblVFUnits.Text = If(MA_UNITS = 2, "Revs/Min", s_Units & "/Sec")
        lblVMUnits.Text = lblVFUnits.Text
        lblVSUnits.Text = lblVFUnits.Text
        lblVIUnits.Text = lblVFUnits.Text
        'Accel/Deceleration=========
        lblAUnits.Text = If(MA_UNITS = 2, "Revs/Min^2", s_Units & "/Sec^2")
        lblDUnits.Text = lblAUnits.Text
        lblDistUnits.Text = s_Units
        Select Case MA_UNITS
            Case 0
                MA_D_S = New MA_DATA_SETTINGS
                ' In counts mode with the encoder enabled, motor counts are divided by MA_MTRENC,
                ' so the values show as encoder counts; for example, MA_MTRENC 0.4 gives a scaler
                ' of 2.5. MA_D_S is replaced with a new MA_DATA_SETTINGS here instead of getting
                ' scaled limits.
                MScaler = If(MA_ENCEN, 1 / MA_MTRENC, 1)
            Case 1
                ' Counts become revolutions: with MA_STPS_REV 1600, MScaler is 1/1600, so a
                ' default maximum of 16000 counts becomes 10 revs. Every field gets 0.001 steps
                ' with 3 decimals.
                MScaler = 1 / MA_STPS_REV
                With MA_D_S
                    .ADInc = 0.001
                    .ADDec = 3
                    .ADMax = Dflt_MA_D_S.ADMax * MScaler
                    .ADMin = Dflt_MA_D_S.ADMin * MScaler
                    .VMInc = 0.001
                    .VMDec = 3
                    .VMMax = Dflt_MA_D_S.VMMax * MScaler
                    .VMMin = Dflt_MA_D_S.VMMin * MScaler
                    .VIInc = 0.001
                    .VIDec = 3
                    .VIMax = Dflt_MA_D_S.VIMax * MScaler
                    .VIMin = Dflt_MA_D_S.VIMin * MScaler
                    .VSInc = 0.001
                    .VSDec = 3
                    .VSMax = Dflt_MA_D_S.VSMax * MScaler
                    .VSMin = Dflt_MA_D_S.VSMin * MScaler
                    .PInc = 0.001
                    .PDec = 3
                    .PMax = Dflt_MA_D_S.PMax * MScaler
                    .PMin = Dflt_MA_D_S.PMin * MScaler
                End With
            Case 2
                ' Displaying The Time Units as revolutions/minute
                MScaler = 1 / MA_STPS_REV * 60
                With MA_D_S
                    .ADInc = 0.001
                    .ADDec = 3
                    .ADMax = Dflt_MA_D_S.ADMax * MScaler
                    .ADMin = Dflt_MA_D_S.ADMin * MScaler
                    .VMInc = 0.001
                    .VMDec = 3
                    .VMMax = Dflt_MA_D_S.VMMax * MScaler
                    .VMMin = Dflt_MA_D_S.VMMin * MScaler
                    .VIInc = 0.001
                    .VIDec = 3
                    .VIMax = Dflt_MA_D_S.VIMax * MScaler
                    .VIMin = Dflt_MA_D_S.VIMin * MScaler
                    .VSInc = 0.001
                    .VSDec = 3
                    .VSMax = Dflt_MA_D_S.VSMax * MScaler
                    .VSMin = Dflt_MA_D_S.VSMin * MScaler
                    .PInc = 0.001
                    .PDec = 3
                    ' Position is a distance, not a rate, so in RPM mode its limits use plain
                    ' revolutions without the factor of 60.
                    .PMax = Dflt_MA_D_S.PMax * (1 / MA_STPS_REV)
                    .PMin = Dflt_MA_D_S.PMin * (1 / MA_STPS_REV)
                End With
            Case 3
                ' Evaluated as (1 / MA_STPS_REV) * 360; with 200 counts per rev, each count is 1.8
                ' degrees.
                MScaler = 1 / MA_STPS_REV * 360
                With MA_D_S
                    .ADInc = 0.001
                    .ADDec = 3
                    .ADMax = Dflt_MA_D_S.ADMax * MScaler
                    .ADMin = Dflt_MA_D_S.ADMin * MScaler
                    .VMInc = 0.001
                    .VMDec = 3
                    .VMMax = Dflt_MA_D_S.VMMax * MScaler
                    .VMMin = Dflt_MA_D_S.VMMin * MScaler
                    .VIInc = 0.001
                    .VIDec = 3
                    .VIMax = Dflt_MA_D_S.VIMax * MScaler
                    .VIMin = Dflt_MA_D_S.VIMin * MScaler
                    .VSInc = 0.001
                    .VSDec = 3
                    .VSMax = Dflt_MA_D_S.VSMax * MScaler
                    .VSMin = Dflt_MA_D_S.VSMin * MScaler
                    .PInc = 0.001
                    .PDec = 3
                    .PMax = Dflt_MA_D_S.PMax * MScaler
                    .PMin = Dflt_MA_D_S.PMin * MScaler
                End With
        End Select
        ' bSetting stays True through all the spin-box writes and the DoEvents below, so code that
        ' checks it can tell these writes from user edits.
        bSetting = True
        With nudA
            .Increment = MA_D_S.ADInc
            .DecimalPlaces = MA_D_S.ADDec
            ' Minimum and Maximum are set before Value because NumericUpDown throws
            ' ArgumentOutOfRangeException when Value falls outside the current range.
            .Minimum = MA_D_S.ADMin : .Maximum = MA_D_S.ADMax
            .Value = CDec(mctsA * MScaler)
        End With
        With nudD
            .Increment = MA_D_S.ADInc
            .DecimalPlaces = MA_D_S.ADDec
            .Minimum = MA_D_S.ADMin : .Maximum = MA_D_S.ADMax
            .Value = CDec(mctsD * MScaler)
        End With
        With nudVM
            .Increment = MA_D_S.VMInc
            .DecimalPlaces = MA_D_S.VMDec
            .Minimum = MA_D_S.VMMin : .Maximum = MA_D_S.VMMax
            .Value = CDec(mctsVM * MScaler)
            ' The velocity check uses the raw count value, so the red warning does not depend on
            ' the chosen unit.
            If bVelocityError(mctsVM) Then
                .ForeColor = Color.Red
                TT.SetToolTip(nudVM, "VM Exceeds 3000 RPM; Lower VM or Raise MS")
            Else
                .ForeColor = Color.Black
                TT.SetToolTip(nudVM, Chr(0))
            End If
        End With
        With nudVI
            .Increment = MA_D_S.VIInc
            .DecimalPlaces = MA_D_S.VIDec
            .Minimum = MA_D_S.VIMin : .Maximum = MA_D_S.VIMax
            .Value = CDec(mctsVI * MScaler)
            If bVelocityError(mctsVI) Then
                .ForeColor = Color.Red
                TT.SetToolTip(nudVI, "VI Exceeds 3000 RPM; Lower VI or Raise MS")
            Else
                .ForeColor = Color.Black
                TT.SetToolTip(nudVI, Chr(0))
            End If
        End With
        With nudVS
            .Increment = MA_D_S.VSInc
            .DecimalPlaces = MA_D_S.VSDec
            .Minimum = MA_D_S.VSMin : .Maximum = MA_D_S.VSMax
            .Value = CDec(mctsVS * MScaler)
            If bVelocityError(mctsVS) Then
                .ForeColor = Color.Red
                TT.SetToolTip(nudVS, "Vs Exceeds 3000 RPM; Lower VS or Raise MS")
            Else
                .ForeColor = Color.Black
                TT.SetToolTip(nudVS, Chr(0))
            End If
        End With
        With nudDist_Pos
            .Increment = MA_D_S.PInc
            .DecimalPlaces = MA_D_S.PDec
            .Minimum = MA_D_S.PMin : .Maximum = MA_D_S.PMax
            'NOTE THIS SOFT LIMIT-AS WELL AS THE ABOVE- ASSOCIATED WITH POS LIMIT
            .Value = If(MA_UNITS = 2, CDec(mctsP * (1 / MA_STPS_REV)), CDec(mctsP * MScaler))
        End With
        ' Lets queued events from the assignments above run while bSetting is still True.
        Application.DoEvents()
        bSetting = False
    End Sub

    ''' <summary>
    ''' MA_MS keeps the list index for later lookups into MSELs. MA_STPS_REV takes the numeric text
    ''' through Val, which reads the leading digits and returns 0 for text that has none.
    ''' </summary>
    Private Sub cboStpsRev_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStpsRev.SelectedIndexChanged
        MA_MS = cboStpsRev.SelectedIndex
        MA_STPS_REV = Val(cboStpsRev.Text)
        ' Skipped while the form is loading or being filled, so rebuilding the list does not
        ' trigger a recalculation and redraw.
        If bLoaded And Not bFilling Then
            Debug.Print("cboStpsRev")
            Display_Units_MSel()
            Graph_Motion()
        End If
    End Sub
    ''' <summary>
    ''' Shared by the three graph menu items, which act as a radio group: all are unchecked, then
    ''' the sender is checked. Each item's Tag must hold 0, 1 or 2 to match SetGraph; sender is late
    ''' bound.
    ''' </summary>
    Private Sub mnuGraphType(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVelVsTime.Click, mnuPosVsTime.Click, mnuVelVsPos.Click

        mnuVelVsPos.Checked = False
        mnuVelVsTime.Checked = False
        mnuPosVsTime.Checked = False
        sender.checked = True
        MA_GRAPH = sender.tag
        SetGraph(MA_GRAPH)
        If bLoaded And Not bFilling Then
            Graph_Motion()
        End If

    End Sub
    ''' <summary>
    ''' Sets only the chart's main title; values outside 0 to 2 leave it blank.
    ''' </summary>
    Private Sub SetGraph(ByVal iGType As Integer)
        Dim s As String = ""

        Select Case iGType
            Case 0 : s = "Velocity vs Position"
            Case 1 : s = "Velocity vs Time"
            Case 2 : s = "Position vs Time"
        End Select
        chrtMotion.Titles("Title1").Text = s
    End Sub
    ''' <summary>
    ''' Wired to MouseUp instead of Click. Each item's Tag must hold 0 to 3 to match the unit cases
    ''' in Display_Units_MSel. That call runs even before load so the labels are right; only the
    ''' redraw waits for load.
    ''' </summary>
    Private Sub mnuSetUnits(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDegs.MouseUp, mnuRevs.MouseUp, mnuCts.MouseUp, mnuRPM.MouseUp

        mnuCts.Checked = False
        mnuRevs.Checked = False
        mnuRPM.Checked = False
        mnuDegs.Checked = False
        sender.checked = True
        MA_UNITS = sender.tag
        Display_Units_MSel()
        If bLoaded And Not bFilling Then
            Graph_Motion()
        End If
    End Sub
    ''' <summary>
    ''' Stores the accel tweak for the current accel time index and rebuilds the accel table. When
    ''' accel and decel time are equal, the tweak is also copied to the decel side. bDblTweak is
    ''' raised so that writing nudDTweak.Value does not re-enter nudDTweak_ValueChanged and loop
    ''' back here.
    ''' </summary>
    Private Sub nudATweak_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudATweak.ValueChanged
        If bLoaded Then
            If Not bDblTweak Then
                MA_ATweak(nudAT.Value) = nudATweak.Value
                If nudAT.Value = nudDT.Value Then
                    bDblTweak = True
                    MA_DTweak(nudDT.Value) = nudATweak.Value
                    nudDTweak.Value = nudATweak.Value
                    ' The decel table is rebuilt here because its tweak just changed; the first
                    ' argument is False for the decel table and True for the accel table.
                    Fill_SCurve_AD_Table(False, mctsD, nudDT.Value, nudDJ.Value)
                    bDblTweak = False
                End If
                Fill_SCurve_AD_Table(True, mctsA, nudAT.Value, nudAJ.Value)

                If bLoaded And Not bFilling Then
                    Graph_Motion()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Mirror of nudATweak_ValueChanged for the decel side. bDblTweak is tested before bLoaded, so
    ''' a write coming from the accel handler is ignored at once.
    ''' </summary>
    Private Sub nudDTweak_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudDTweak.ValueChanged
        If Not bDblTweak Then
            If bLoaded Then
                MA_DTweak(nudDT.Value) = nudDTweak.Value
                If nudDT.Value = nudAT.Value Then
                    bDblTweak = True
                    MA_ATweak(nudAT.Value) = nudDTweak.Value
                    nudATweak.Value = nudDTweak.Value
                    Fill_SCurve_AD_Table(True, mctsA, nudAT.Value, nudAJ.Value)
                    bDblTweak = False
                End If
                Fill_SCurve_AD_Table(False, mctsD, nudDT.Value, nudDJ.Value)
                If bLoaded And Not bFilling Then
                    Graph_Motion()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies MA_SEPS to all six numeric spin boxes; this runs when mnuThousands_Click changes
    ''' Checked.
    ''' </summary>
    Private Sub mnuThousands_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuThousands.CheckStateChanged
        nudA.ThousandsSeparator = MA_SEPS
        nudD.ThousandsSeparator = MA_SEPS
        nudDist_Pos.ThousandsSeparator = MA_SEPS
        nudVI.ThousandsSeparator = MA_SEPS
        nudVM.ThousandsSeparator = MA_SEPS
        nudVS.ThousandsSeparator = MA_SEPS
    End Sub

    Private Sub mnuThousands_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuThousands.Click
        ' The new state is the opposite of what nudA currently shows, not of MA_SEPS, so the six
        ' boxes toggle as one. Setting Checked raises CheckStateChanged only when the value
        ' actually changes.
        MA_SEPS = If(nudA.ThousandsSeparator, False, True)
        mnuThousands.Checked = MA_SEPS
    End Sub
    Private Sub mnuColorize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuColorize.Click
        ' Flips the colour option and redraws at once, without the load guard used elsewhere.
        MA_COLOR = If(MA_COLOR, False, True)
        mnuColorize.Checked = MA_COLOR
        Graph_Motion()
    End Sub

    Private Sub mnuCopy_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mnuCopy.MouseUp
        ' Copies only the number: Val reads the leading numeric text of the last clicked timing or
        ' distance box, so "12.5 ms" copies 12.5.
        Clipboard.SetText(Val(SelectedText.Text))
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        If Clipboard.ContainsText Then
            ' Negative pasted numbers become positive, and text with no leading number gives 0.
            SelectedNud.Value = Math.Abs(Val(Clipboard.GetText))
        End If
    End Sub
    Private Sub txtText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtTimeAccel.MouseDown, txtTimeTotal.MouseDown, txtTimeDecel.MouseDown, txtTimeSlew.MouseDown, txtDistAccel.MouseDown, txtDistDecel.MouseDown, txtDistSlew.MouseDown, txtDistTotal.MouseDown, txtVF.MouseDown
        ' Records which timing or distance box was last clicked so that mnuCopy knows what to
        ' copy.
        SelectedText = CType(sender, TextBox)
    End Sub

    ''' <summary>
    ''' Sets bNotaNumber for any key other than the digit keys (top row or keypad), the decimal
    ''' point and Backspace; KeyPress then swallows the character. Any Shift press counts as not a
    ''' number, which blocks the symbols on the digit keys.
    ''' </summary>
    Private Sub txtStpAngle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStpAngle.KeyDown
        bNotaNumber = False

        If e.KeyCode <> Keys.Decimal And e.KeyCode <> Keys.OemPeriod Then
            If e.KeyCode < Keys.D0 Or e.KeyCode > Keys.D9 Then
                If e.KeyCode < Keys.NumPad0 Or e.KeyCode > Keys.NumPad9 Then
                    If e.KeyCode <> Keys.Back Then
                        bNotaNumber = True
                    End If
                End If
            End If
        End If
        If Control.ModifierKeys = Keys.Shift Then bNotaNumber = True
    End Sub

    Private Sub txtStpAngle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStpAngle.KeyPress
        ' Enter commits the step angle: CDbl parses the text, Fill_StpsPerRev rebuilds the list
        ' for that angle, and the list index held in MA_MS is selected again.
        If e.KeyChar = Chr(13) Then
            If txtStpAngle.Text.Length > 0 Then
                MA_SA = CDbl(txtStpAngle.Text)
                Fill_StpsPerRev(MA_SA)
                cboStpsRev.SelectedIndex = MA_MS
                ' Recomputed directly rather than read from the list: with a 1.8 degree angle, 360
                ' / 1.8 = 200, and an MSELs entry of 8 gives 1600 counts per revolution.
                MA_STPS_REV = MSELs(MA_MS) * (360 / MA_SA)
                ' Motor counts per encoder count, with four counts for each encoder line: 1600 /
                ' (1000 * 4) = 0.4.
                MA_MTRENC = MA_STPS_REV * 1 / (MA_ENCLINES * 4)
                Display_Units_MSel()
                Graph_Motion()
            End If
        Else
            If bNotaNumber Then e.Handled = True
        End If
    End Sub

    Private Sub txtStpAngle_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStpAngle.KeyUp
        Dim d As Double
        If txtStpAngle.Text.Length > 0 Then
            d = Val(txtStpAngle.Text)
            ' Only colours the box; the value is not used until Enter is pressed.
            If d > 90 Then
                txtStpAngle.ForeColor = Color.Red
                txtStpAngle.ToolTipText = "Step Angle Too Large"
            Else
                txtStpAngle.ForeColor = Color.Black
                txtStpAngle.ToolTipText = Chr(0)
            End If
        End If
    End Sub
    Private Sub txtStpAngle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtStpAngle.MouseDown
        txtStpAngle.SelectAll()
    End Sub
    Private Sub lblAT_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblAT.MouseDoubleClick
        ' The tweak controls can be toggled only when bStandAlone is set, and lblAF's visibility
        ' stands for their current state.
        If bStandAlone Then
            bTweaks = If(lblAF.Visible, False, True)
            Show_Hide_Tweaks(bTweaks)
        End If
    End Sub
    Private Sub txtEncLines_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEncLines.KeyDown
        bNotaNumber = False
        ' Same filter as the step-angle box, except that only the keypad decimal key is allowed,
        ' not the main-keyboard period.
        If e.KeyCode <> Keys.Decimal Then
            If e.KeyCode < Keys.D0 Or e.KeyCode > Keys.D9 Then
                If e.KeyCode < Keys.NumPad0 Or e.KeyCode > Keys.NumPad9 Then
                    If e.KeyCode <> Keys.Back Then
                        bNotaNumber = True
                    End If
                End If
            End If
        End If
        If Control.ModifierKeys = Keys.Shift Then bNotaNumber = True
    End Sub

    Private Sub txtEncLines_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEncLines.KeyPress
        If e.KeyChar = Chr(13) Then
            If txtEncLines.Text.Length > 0 Then
                ' Enter stores the line count in both MA_LMMENCLINES and MA_ENCLINES and
                ' recomputes the motor-to-encoder ratio before the list and units refresh.
                ' e.Handled stops the Enter character from reaching the box.
                MA_LMMENCLINES = CType(txtEncLines.Text, Integer)
                MA_MTRENC = MA_STPS_REV * 1 / (MA_LMMENCLINES * 4)
                MA_ENCLINES = MA_LMMENCLINES
                Fill_StpsPerRev(MA_SA)
                Display_Units_MSel()
            End If
            e.Handled = True
        Else
            If bNotaNumber Then e.Handled = True
        End If

    End Sub

    Private Sub txtEncLines_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEncLines.KeyUp
        Dim d As Integer

        If txtEncLines.Text.Length > 0 Then
            d = CType(txtEncLines.Text, Integer)

            ' Flags ratios below 2 motor counts per encoder count: with 1600 counts per rev, 200
            ' lines give 1600 / 800 = 2 (accepted) and 500 lines give 0.8 (red).
            If MA_STPS_REV * 1 / (d * 4) < 2 Then
                txtEncLines.ForeColor = Color.Red
                txtEncLines.ToolTipText = "Illegal Motor Count to Encoder Count Ratio; Increase MS or Decrease Encoder Lines"
            Else
                txtEncLines.ForeColor = Color.Black
                txtEncLines.ToolTipText = Chr(0)
            End If
        End If
    End Sub

    Private Sub txtenclines_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtEncLines.MouseDown
        txtEncLines.SelectAll()
    End Sub

    Private Sub mnuEncEn_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEncEn.CheckStateChanged
        ' The ratio is recomputed before MA_ENCEN takes the new state, so Display_Units_MSel in
        ' counts mode divides by an up-to-date value.
        MA_MTRENC = MA_STPS_REV * 1 / (MA_ENCLINES * 4)
        MA_ENCEN = mnuEncEn.Checked
        If Not bFilling Then
            Fill_StpsPerRev(MA_SA)
            Display_Units_MSel()
        End If
    End Sub

    ''' <summary>
    ''' Toggling Checked raises CheckStateChanged, which finishes the recalculation before the
    ''' redraw below.
    ''' </summary>
    Private Sub mnuEncEn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEncEn.Click
        If Not mnuEncEn.Checked Then
            mnuEncEn.Checked = True
        Else
            mnuEncEn.Checked = False
        End If
        Graph_Motion()
    End Sub

    Private Sub mnuLMD_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLMD.CheckStateChanged
        ' Acts only when MA_DRVTYP already holds this drive's code, which mnuLMD_Click sets before
        ' checking the item. The other two items are unchecked here, and their own handlers do
        ' nothing because the code no longer matches.
        If MA_DRVTYP = 1 And Not bFilling Then
            mnuMDrive.Checked = False
            mnuLMM.Checked = False
            mnuStpAngle.Enabled = False
            mnuEncLines.Enabled = False
            ' Fixed settings for this drive are 1000 lines and 1.8 degrees, so the ratio below is
            ' MSELs(MA_MS) * 200 / 4000; an entry of 8 gives 0.4.
            MA_ENCLINES = 1000
            MA_SA = 1.8
            ' MA_ENCEN is cleared only while Fill_StpsPerRev runs, and the user's choice is
            ' restored afterwards.
            Dim bTemp As Boolean = MA_ENCEN
            MA_ENCEN = False
            Fill_StpsPerRev(MA_SA)
            MA_ENCEN = bTemp
            MA_MTRENC = MSELs(MA_MS) * (360 / MA_SA) / (MA_ENCLINES * 4)
            Display_Units_MSel()
        End If
    End Sub
    Private Sub mnuLMD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLMD.Click
        ' MA_DRVTYP is set before Checked so that CheckStateChanged sees the matching code. If the
        ' item is already checked, no CheckStateChanged is raised and only the redraw happens.
        MA_DRVTYP = 1
        mnuLMD.Checked = True
        Graph_Motion()
    End Sub
    ''' <summary>
    ''' Unlike the other two drive types, this one keeps the user-entered line count and step angle:
    ''' it restores the text box from MA_LMMENCLINES and re-enables both menus.
    ''' </summary>
    Private Sub mnuLMM_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLMM.CheckStateChanged
        If MA_DRVTYP = 4 And Not bFilling Then
            mnuLMD.Checked = False
            mnuMDrive.Checked = False
            mnuStpAngle.Enabled = True
            mnuEncLines.Enabled = True

            txtEncLines.Text = MA_LMMENCLINES.ToString
            MA_ENCLINES = MA_LMMENCLINES
            ' The step-angle text is converted implicitly to a number here.
            MA_SA = txtStpAngle.Text
            Dim bTemp As Boolean = MA_ENCEN
            MA_ENCEN = False
            Fill_StpsPerRev(MA_SA)
            MA_ENCEN = bTemp
            MA_MTRENC = MSELs(MA_MS) * (360 / MA_SA) / (MA_ENCLINES * 4)
            Display_Units_MSel()
        End If
    End Sub
    Private Sub mnuLMM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLMM.Click
        MA_DRVTYP = 4
        mnuLMM.Checked = True
        Graph_Motion()
    End Sub
    Private Sub mnuMDrive_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMDrive.CheckStateChanged
        If MA_DRVTYP = 6 And Not bFilling Then
            mnuLMM.Checked = False
            mnuLMD.Checked = False
            mnuStpAngle.Enabled = False
            mnuEncLines.Enabled = False

            ' 512 lines and 1.8 degrees: with an MSELs entry of 8, the ratio is 1600 / 2048, about
            ' 0.78.
            MA_ENCLINES = 512
            MA_SA = 1.8
            Dim bTemp As Boolean = MA_ENCEN
            MA_ENCEN = False
            Fill_StpsPerRev(MA_SA)
            MA_ENCEN = bTemp
            MA_MTRENC = MSELs(MA_MS) * (360 / MA_SA) / (MA_ENCLINES * 4)
            Display_Units_MSel()
        End If
    End Sub
    Private Sub mnuMDrive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMDrive.Click
        ' Same ordering as mnuLMD_Click, with drive code 6.
        MA_DRVTYP = 6
        mnuMDrive.Checked = True
        Graph_Motion()
    End Sub

    ''' <summary>
    ''' Renders the chart to PNG in memory, loads it as a Bitmap and puts it on the clipboard;
    ''' passing True keeps the image there after the application exits.
    ''' </summary>
    Private Sub mnuCopyChart_Click(sender As Object, e As EventArgs) Handles mnuCopyChart.Click
        ' Creates memory stream.
        Dim memStream As New MemoryStream()

        ' Save the chart image to the memory stream.
        chrtMotion.SaveImage(memStream, ImageFormat.Png)

        ' Creates a new bitmap from the memory stream.
        Dim bm As New Bitmap(memStream)

        ' Copies the bitmap to the clipboard.
        Clipboard.SetDataObject(bm, True)
        ' The bitmap is disposed before the stream it was loaded from, and both only after the
        ' clipboard copy.
        bm.Dispose()
        memStream.Dispose()

    End Sub

End Class
