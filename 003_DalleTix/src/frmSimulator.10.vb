' Runs the simulator for the active document and prepares it. A timer tick finds the next line
' that is not blank and not a comment, advances simulated time, runs the line, and then refreshes
' watches, inputs and outputs. Init_Result_Window resets time, rebuilds the I/O setup arrays for
' each device family and seeds the document's variables through strReadSet_Var. It then lays out
' the panels, captions each I/O control through Show_Type_Active and clears the chart. Everything
' is keyed by iSimActDoc, so it must name the simulated document before any of these run.
Option Strict On

Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class frmSimulator
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Stopping the timer first means a slow line cannot overlap the next tick. The timer is
  ''' restarted at the end whatever the run state, so it keeps polling while paused, held or
  ''' stopped.
  ''' </summary>
  Private Sub RunPgmTmr_Tick(sender As System.Object, e As System.EventArgs) Handles RunPgmTmr.Tick
    ' This routine is the main run routine to simulate program lines.....
    ' Don't want to get re-entered while doing a program line.....
    RunPgmTmr.Stop()
    With CTLe(iSimActDoc)
      ' Lines execute only while running and neither paused nor held; otherwise the tick just
      ' restarts the timer.
      If (Not .bPgmPaused) And (Not .bPgmHeld) And .bPgmRunning Then
        ' bCmdPause is set around the processing block below, so a tick that finds it still set
        ' skips this pass.
        If Not bCmdPause Then
          ' If program has paused by breackpoint, pause command, or the debugger then we don't allow any further program
          ' lines to process, this is treated as a Pause....
          txtErrorMsg.Text = "" : txtErrorMsg.ForeColor = Color.White

          '*********  As we come into RunPgmTmr_Tick on the first run through, we are already pointing at the
          ' first runable line, no incrimenting should be done for this pass, the first increment will 
          ' happen at the end of run....prevents us from skipping lines...
          strProgramLine = strGetHighlightedline(.iPgmCurLine).Trim
          ' Moves the highlight past empty lines, lines starting with a line feed and lines
          ' starting with an apostrophe, so only a line with code reaches Process_Program_Line.
          Do While (strProgramLine.Length = 0) Or (Mid(strProgramLine, 1, 1) = Chr(10)) Or (Mid(strProgramLine, 1, 1) = "'")
            HighlightNextLine()
            strProgramLine = strGetHighlightedline(.iPgmCurLine).Trim
          Loop
          ' Increment the Timer for timer command.....
          If tsbtnMotor.Checked Then fCurTime += CSng((RunPgmTmr.Interval / 1000)) 'Current time in Seconds, Each Tick is Interval in ms

          ' When tsbtnMotor is checked, fCurTime has already grown by one interval in seconds; a
          ' 50 ms interval adds 0.05 per tick.
          bCmdPause = True
          ' Process_Program_Line works on the shared strProgramLine set above. Watches are
          ' refreshed after the line, then inputs are tested, then outputs are processed.
          Process_Program_Line(False)
          UpdateWatchList()
          Test_Inputs()
          Process_Outputs()
          bCmdPause = False
        End If
      End If
    End With
    RunPgmTmr.Start()
  End Sub

  ''' <summary>
  ''' Builds the caption for one I/O control from the setup arrays and unchecks the box. For SMD and
  ''' ASMD it reads IOS(iLine) and ignores bInput. For the other families bInput chooses between
  ''' INPS and OTPS. A line number with no matching case changes nothing.
  ''' </summary>
  Private Sub Show_Type_Active(ByVal iLine As Integer, ByVal bInput As Boolean)
    ' Current Port Index, Run Port Type, Active, and Source or Sink to description label...
    Dim strActive As String
    Dim bHighHigh As Boolean = True
    Dim bHigh As Boolean
    Dim iActive As Integer
    Dim strInOut As String
    Dim TypeIndex As Integer
    Dim iSrcSnk As Integer
    Dim strSrcSnk As String

    With CTLe(iSimActDoc)
      Select Case Doc_Win(iSimActDoc).Device
        Case DEVs.SMD, DEVs.ASMD
          TypeIndex = IOS(iLine).Type
          iActive = IOS(iLine).Active
          iSrcSnk = IOS(iLine).SrcSnk
          ' A type below 16 is captioned as an input, and 16 or more as an output. Active 0 shows
          ' "L" and anything else "H". SrcSnk 0 shows "Snk" and anything else "Src".
          If TypeIndex < 16 Then strInOut = "I" : bHighHigh = True Else strInOut = "O" : bHighHigh = False
          If iActive = 0 Then strActive = "L" : bHigh = True Else strActive = "H" : bHigh = False
          If iSrcSnk = 0 Then strSrcSnk = "Snk" Else strSrcSnk = "Src"

          Select Case iLine
            Case 1
              ckbIO1.Text = strInOut & iLine.ToString() & ": " & .TYPs(TypeIndex) & ", " & strActive & ", " & strSrcSnk
              ckbIO1.Checked = False

            Case 2
              ckbIO2.Text = strInOut & Format(iLine, "") & ": " & .TYPs(TypeIndex) & ", " & strActive & ", " & strSrcSnk
              ckbIO2.Checked = False

            Case 3
              ckbIO3.Text = strInOut & Format(iLine, "") & ": " & .TYPs(TypeIndex) & ", " & strActive & ", " & strSrcSnk
              ckbIO3.Checked = False

            Case 4
              ckbIO4.Text = strInOut & Format(iLine, "") & ": " & .TYPs(TypeIndex) & ", " & strActive & ", " & strSrcSnk
              ckbIO4.Checked = False

            Case 5
              ' Type 9 is shown as a voltage input with a maximum of 5 for Active 0 and 10
              ' otherwise. Every other type is a current input: 0 to 20 mA for Active 0 and 4 to
              ' 20 mA otherwise.
              If TypeIndex = 9 Then
                lblIO5.Text = "Volts In"
                If iActive = 0 Then nudIO5.Maximum = 5 Else nudIO5.Maximum = 10
              Else
                lblIO5.Text = "mA In"
                If iActive = 0 Then
                  nudIO5.Maximum = 20 : nudIO5.Minimum = 0
                Else
                  nudIO5.Maximum = 20 : nudIO5.Minimum = 4
                End If
              End If
              ' The label was just set to "Volts In" or "mA In", so on this path SetAnalogUnits is
              ' called with False.
              If lblIO5.Text = "Counts" Then SetAnalogUnits(True, TypeIndex, iActive) Else SetAnalogUnits(False, TypeIndex, iActive)

            Case 6
              ckbIO6.Text = "Index, " & strActive

            Case 9
              ckbIO9.Text = strInOut & Format(iLine, "") & ": " & .TYPs(TypeIndex) & ", " & strActive & ", " & strSrcSnk
              ckbIO9.Checked = False

            Case 10
              ckbIO10.Text = strInOut & Format(iLine, "") & ": " & .TYPs(TypeIndex) & ", " & strActive & ", " & strSrcSnk
              ckbIO10.Checked = False

            Case 11
              ckbIO11.Text = strInOut & Format(iLine, "") & ": " & .TYPs(TypeIndex) & ", " & strActive & ", " & strSrcSnk
              ckbIO11.Checked = False

            Case 12
              ckbIO12.Text = strInOut & Format(iLine, "") & ": " & .TYPs(TypeIndex) & ", " & strActive & ", " & strSrcSnk
              ckbIO12.Checked = False
          End Select

        Case DEVs.Madl, DEVs.Arc
          If bInput Then
            TypeIndex = INPS(iLine).Type
            iActive = INPS(iLine).Active
          Else
            TypeIndex = OTPS(iLine).Type
            iActive = OTPS(iLine).Active
          End If
          If iActive = 0 Then strActive = "Low" : bHighHigh = False Else strActive = "High" : bHighHigh = True
          ' The type, not bInput, picks the control group. An output setup such as Type 16 goes to
          ' ckbO1 to ckbO3 even if it was read from INPS.
          If TypeIndex < 16 Then
            Select Case iLine
              Case 1
                ckbI1.Text = "I1: " & .TYPs(TypeIndex) & ", " & strActive
                ckbI1.Checked = False

              Case 2
                ckbI2.Text = "I2: " & .TYPs(TypeIndex) & ", " & strActive
                ckbI2.Checked = False

              Case 3
                ckbI3.Text = "I3: " & .TYPs(TypeIndex) & ", " & strActive
                ckbI3.Checked = False

              Case 4
                ckbI4.Text = "I4: " & .TYPs(TypeIndex) & ", " & strActive
                ckbI4.Checked = False

              Case 5
                With nudAnalogIn
                  If TypeIndex = 9 Then
                    ' The volt branch of nudAnalogIn also resets Minimum to 0.
                    .Minimum = 0
                    lblAnalog.Text = "Volts In"
                    If iActive = 0 Then .Maximum = 5 Else .Maximum = 10
                  Else
                    lblAnalog.Text = "mA In"
                    If iActive = 0 Then
                      .Maximum = 20 : .Minimum = 0
                    Else
                      .Maximum = 20 : .Minimum = 4
                    End If
                  End If
                  If lblAnalog.Text = "Counts" Then SetAnalogUnits(True, TypeIndex, iActive) Else SetAnalogUnits(False, TypeIndex, iActive)
                End With

              Case 6
                ckbI6.Text = "Index, " & strActive
                ckbI6.Checked = False

            End Select
          Else
            Select Case iLine
              Case 1
                ckbO1.Text = "O1: " & .TYPs(TypeIndex) & ", " & strActive
                ckbO1.Checked = False

              Case 2
                ckbO2.Text = "O2: " & .TYPs(TypeIndex) & ", " & strActive
                ckbO2.Checked = False

              Case 3
                ckbO3.Text = "O3: " & .TYPs(TypeIndex) & ", " & strActive
                ckbO3.Checked = False


            End Select
          End If
        Case DEVs.Ladl
          If bInput Then
            TypeIndex = INPS(iLine).Type
            iActive = INPS(iLine).Active
          Else
            TypeIndex = OTPS(iLine).Type
            iActive = OTPS(iLine).Active
          End If
          If iActive = 0 Then strActive = "Low" : bHighHigh = False Else strActive = "High" : bHighHigh = True
          If TypeIndex < 16 Then
            Select Case iLine
              Case 1
                ckbI1.Text = "I1: " & .TYPs(TypeIndex) & ", " & strActive
                ckbI1.Checked = False

              Case 2
                ckbI2.Text = "I2: " & .TYPs(TypeIndex) & ", " & strActive
                ckbI2.Checked = False

              Case 3
                ckbI3.Text = "I3: " & .TYPs(TypeIndex) & ", " & strActive
                ckbI3.Checked = False

              Case 4
                ckbI4.Text = "I4: " & .TYPs(TypeIndex) & ", " & strActive
                ckbI4.Checked = False

              Case 5
                With nudAnalogIn
                  .Enabled = False
                End With

              Case 6
                ckbI6.Text = "Index, " & strActive
                ckbI6.Checked = False

            End Select
          Else
            Select Case iLine
              Case 1
                ckbO1.Text = "O1: " & .TYPs(TypeIndex) & ", " & strActive
                ckbO1.Checked = False

              Case 2
                ckbO2.Text = "O2: " & .TYPs(TypeIndex) & ", " & strActive
                ckbO2.Checked = False

              Case 3
                ckbO3.Text = "O3: " & .TYPs(TypeIndex) & ", " & strActive
                ckbO3.Checked = False
            End Select
          End If
      End Select
    End With
  End Sub

  ''' <summary>
  ''' Resets the active document's simulation state and redraws the result panels. bIniting stays
  ''' True for the whole set-up. bSim chooses between the run layout, with an I/O panel and the
  ''' console and watch list pushed lower, and a layout with no I/O panel.
  ''' </summary>
  Friend Sub Init_Result_Window(ByVal bSim As Boolean)
    'This will Init the result panels to zero each time the Simulator is started...
    Dim i As Integer
    Dim bASMD As Boolean
    Dim z As String = ""

    bIniting = True
    fCurTime = 0 'Seconds

    With CTLe(iSimActDoc)
      bASMD = False
      ' Each family loads its own variable table into .DVFs: ASMD uses MRWVars, SMD ARWVars, Ladl
      ' LARWVars, and Madl and Arc IRWVars.
      Select Case Doc_Win(iSimActDoc).Device
        Case DEVs.SMD, DEVs.ASMD
          If Doc_Win(iSimActDoc).Device = DEVs.ASMD Then
            FillVFs(.DVFs, MRWVars)
          Else
            FillVFs(.DVFs, ARWVars)
          End If

          txtVelocity.Text = .strReadSet_Var(True, "v")
          txtPosition.Text = .strReadSet_Var(True, "p")
          ' CDec throws on non-numeric i5 text. A numeric value outside the control's Minimum to
          ' Maximum makes the assignment throw. A valid value raises nudIO5_ValueChanged, which
          ' writes i5 back as counts.
          nudIO5.Value = CDec(.strReadSet_Var(True, "i5"))


          ' Compute the ratio of velocity to motor speed in counts/Ms/Encoder Count...
          fEE_Ratio = CSng((Val(.strReadSet_Var(True, "ms", "", True)) * 200) / (Val(.strReadSet_Var(True, "el", "", True)) * 4))


          ReDim IOS(12)
          For i = 1 To 12
            IOS(i) = New IO_SETUP
            IOS(i).Type = 0 : IOS(i).Active = 0 : IOS(i).SrcSnk = 0
            If (i > 0 And i <= 4) Or (i >= 7 And i <= 12) Then
              .strReadSet_Var(False, "S" & i.ToString, IOS(i).Type.ToString, True, IOS(i).Active.ToString, IOS(i).SrcSnk.ToString)
              If IOS(i).Type < 16 Then .strReadSet_Var(False, "I" & i.ToString, "0", False)
            End If
          Next
          IOS(5).Type = 9 : IOS(5).Active = 0 : .strReadSet_Var(False, "S5", IOS(5).Type.ToString, True, IOS(5).Active.ToString, IOS(5).SrcSnk.ToString)
          IOS(6).Type = 0 : IOS(6).Active = 1 : .strReadSet_Var(False, "S6", IOS(6).Type.ToString, True, IOS(6).Active.ToString, IOS(6).SrcSnk.ToString)

          ' ReDim without Preserve discards earlier contents, so each start empties INPL, INPE and
          ' IOT.
          ReDim INPL(12)
          ReDim INPE(12)

          ReDim IOT(32)

        Case DEVs.Madl, DEVs.Ladl, DEVs.Arc
          If Doc_Win(iSimActDoc).Device = DEVs.Ladl Then
            FillVFs(.DVFs, LARWVars)
          Else
            FillVFs(.DVFs, IRWVars)
          End If

          txtVelocity.Text = .strReadSet_Var(True, "v")
          txtPosition.Text = .strReadSet_Var(True, "p")
          nudAnalogIn.Value = CDec(.strReadSet_Var(True, "i5"))

          ' bASMD is True for Madl, Ladl and Arc, and this later selects pnlIO. The ratio below is
          ' ms×200 divided by el×4, so ms 256 and el 500 give 51200/2000 = 25.6. Val yields 0 for
          ' non-numeric text, and an el of 0 gives an infinite or NaN ratio instead of an
          ' exception.
          bASMD = True
          ' Compute the ratio of velocity to motor speed in counts/Ms/Encoder Count...
          fEE_Ratio = CSng((Val(.strReadSet_Var(True, "ms", "", True)) * 200) / (Val(.strReadSet_Var(True, "el", "", True)) * 4))

          ' I1, O1 and O2 are disabled for Madl with LMD_Device 0 or Ladl with LMD_Device 6, and
          ' enabled for every other combination.
          If (Doc_Win(iSimActDoc).Device = DEVs.Madl And Doc_Win(iSimActDoc).LMD_Device = 0) Or (Doc_Win(iSimActDoc).Device = DEVs.Ladl And Doc_Win(iSimActDoc).LMD_Device = 6) Then
            ckbI1.Enabled = False : ckbO1.Enabled = False : ckbO2.Enabled = False
          Else
            ckbI1.Enabled = True : ckbO1.Enabled = True : ckbO2.Enabled = True
          End If

          ReDim INPS(6)
          ReDim INPT(32)
          For i = 1 To 4
            INPS(i) = New IO_SETUP
            INPS(i).Type = 0 : INPS(i).Active = 1
            .strReadSet_Var(False, "IS", i.ToString, CBool(INPS(i).Type.ToString), CStr(True), INPS(i).Active.ToString)
            .strReadSet_Var(False, "I" & i.ToString, "0", False)
          Next i

          INPS(5) = New IO_SETUP
          INPS(5).Type = 9 : INPS(5).Active = 0
          ' After the loop above, i is 5, so INPS(i) here refers to INPS(5).
          .strReadSet_Var(False, "IS", "5", CBool(INPS(i).Type.ToString), CStr(True), INPS(i).Active.ToString)

          INPS(6) = New IO_SETUP
          INPS(6).Type = 0 : INPS(6).Active = 1
          .strReadSet_Var(False, "IS", "6", CBool(INPS(6).Type.ToString), CStr(True), INPS(6).Active.ToString)

          ReDim INPL(6)
          ReDim INPE(6)

          ' Outputs 1 to 3 default to Type 16, which routes them to the output controls in
          ' Show_Type_Active.
          ReDim OTPS(3)
          ReDim OTPT(32)
          For i = 1 To 3
            OTPS(i) = New IO_SETUP
            OTPS(i).Type = 16 : OTPS(i).Active = 1
            .strReadSet_Var(False, "OS", i.ToString, CBool(OTPS(i).Type.ToString), CStr(True), OTPS(i).Active.ToString)
          Next i
      End Select

      bGlobal(iSimActDoc) = True

      ' User variable lists are emptied by zeroing each count and shrinking each array to a single
      ' slot.
      .iLocalUV_Ct = 0 : ReDim .LocalUV(0)
      .iGlobalUV_Ct = 0 : ReDim .GlobalUV(0)

      Dim CC, CE As Integer
      ' CC is the top of the I/O panel and CE the top of the console and watch list. Without a
      ' graph, a run puts I/O at 30 and the console at 116; with a graph they move to 173 and 255.
      ' Without bSim, CC is 0, no panel is moved, and the console starts at 30 or 173.
      If cboGraphType.SelectedIndex = 0 Then
        pnlGraph.Visible = False
        If bSim Then CC = 30 : CE = 116 Else CC = 0 : CE = 30
      Else
        pnlGraph.Visible = True
        If bSim Then CC = 173 : CE = 255 Else CC = 0 : CE = 173
      End If
      If bSim Then
        ' SMD and ASMD leave bASMD False and use pnlASMD_IO; the other families use pnlIO.
        If Not bASMD Then
          pnlIO.Visible = False : pnlASMD_IO.Visible = True
        Else
          pnlIO.Visible = True : pnlASMD_IO.Visible = False
        End If
      Else
        pnlIO.Visible = False : pnlASMD_IO.Visible = False
      End If
      If CC > 0 Then
        If Not bASMD Then
          pnlASMD_IO.Location = New Point(3, CC)
        Else
          pnlIO.Location = New Point(3, CC)
        End If
      End If

      gbxPrintConsole.Location = New Point(2, CE)
      ' Both group boxes run from CE to 2 px above the bottom of pnlPgmDisplay, with the inner
      ' control 22 px shorter. A height of 600 with CE 116 gives boxes of 482 and a console of
      ' 460.
      gbxPrintConsole.Size = New Size(232, (Me.pnlPgmDisplay.Height - (CE + 2)))
      txtPrintConsole.Size = New Size(220, (gbxPrintConsole.Size.Height - 22))
      ' Set Watchlistbox location, width and height....
      gbxWatchList.Location = New Point(240, CE)
      gbxWatchList.Size = New Size(130, (Me.pnlPgmDisplay.Height - (CE + 2)))
      lvWatchList.Size = New Size(119, (gbxWatchList.Size.Height - 22))


      For i = 1 To 6
        Show_Type_Active(i, True)

      Next

      Select Case Doc_Win(iSimActDoc).Device
        Case DEVs.SMD, DEVs.ASMD
          For i = 9 To 12
            Show_Type_Active(i, False)
          Next
        Case DEVs.Madl, DEVs.Ladl, DEVs.Arc
          For i = 1 To 3
            Show_Type_Active(i, False)
          Next
      End Select
      Clear_Graph()

      FillWatchWindow()

    End With
    bIniting = False
  End Sub

  ''' <summary>
  ''' Empties both series and sets both cursors to -1. Points are joined by lines when tsbtnMotor is
  ''' checked and plotted as separate points otherwise.
  ''' </summary>
  Private Sub Clear_Graph()
    For i As Integer = 0 To 1
      Chart1.Series(i).Points.Clear()
    Next
    Chart1.ChartAreas(0).CursorX.Position = -1
    Chart1.ChartAreas(0).CursorY.Position = -1
    If tsbtnMotor.Checked Then
      Chart1.Series(0).ChartType = SeriesChartType.FastLine
      Chart1.Series(1).ChartType = SeriesChartType.FastLine
    Else
      Chart1.Series(0).ChartType = SeriesChartType.FastPoint
      Chart1.Series(1).ChartType = SeriesChartType.FastPoint
    End If
  End Sub

  Private Sub nudAnalogIn_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudAnalogIn.ValueChanged
    Dim iRange As Int64
    Dim strAnalog As String

    With CTLe(iSimActDoc)

      ' Maps the value linearly onto 0 to 4095 counts. For 12 mA on a 4 to 20 range, 8/16×4095 =
      ' 2047.5, and conversion to Int64 rounds half to even, giving 2048. Equal Minimum and
      ' Maximum would divide by zero.
      iRange = CType(((nudAnalogIn.Value - nudAnalogIn.Minimum) / (nudAnalogIn.Maximum - nudAnalogIn.Minimum) * 4095), Int64)
      strAnalog = Format(iRange, "")
      .strReadSet_Var(False, "i5", strAnalog, True, "")
      UpdateWatchList()
    End With
  End Sub

  Private Sub nudIO5_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudIO5.ValueChanged
    Dim iRange As Int64
    Dim strAnalog As String

    With CTLe(iSimActDoc)
      ' Same mapping onto 0 to 1023 counts. For 2.5 V on a 0 to 10 range, 0.25×1023 = 255.75,
      ' which rounds to 256.
      iRange = CType(((nudIO5.Value - nudIO5.Minimum) / (nudIO5.Maximum - nudIO5.Minimum) * 1023), Int64)
      strAnalog = Format(iRange, "")
      .strReadSet_Var(False, "i5", strAnalog, True, "")
      UpdateWatchList()
    End With
  End Sub

  ''' <summary>
  ''' Copy is offered only when some console text is selected.
  ''' </summary>
  Private Sub mnuPrtConsole_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles mnuPrtConsole.Opening
    If txtPrintConsole.SelectionLength > 0 Then
      mnuPrtConsole.Items("pccopy").Enabled = True
    Else
      mnuPrtConsole.Items("pccopy").Enabled = False
    End If
  End Sub

  Private Sub pccopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pccopy.Click
    If txtPrintConsole.SelectionLength > 0 Then
      ' The selection is collapsed after copying.
      txtPrintConsole.Copy()
      txtPrintConsole.SelectionLength = 0
    End If
  End Sub

  Private Sub pcselall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pcselall.Click
    txtPrintConsole.SelectionStart = 0
    txtPrintConsole.SelectionLength = txtPrintConsole.TextLength
  End Sub

  Private Sub pcclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pcclear.Click
    txtPrintConsole.Text = ""
  End Sub

  Private Sub tsbtnBP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnBP.Click
    CTLe(iSimActDoc).ToggleBrkPt()
  End Sub

  Private Sub tsbtnAddWatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnAddWatch.Click
    ' Only a non-empty selection in the active document's editor is passed to AddToWatchArray.
    Dim rtbE As RichTextBoxEx = CTLe(iSimActDoc).rtbEditor
    With rtbE
      If .SelectedText.Length > 0 Then AddToWatchArray(.SelectedText)
    End With
  End Sub

  Private Sub tsbtnErrorLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnErrorLog.Click
    Dim i As Integer

    With CTLe(iSimActDoc)
      For i = 1 To .iErCt
        txtPrintConsole.SelectedText = Format(.ErLog(i).ErrLine, "00000") & ": [" & .ErLog(i).Er.ToString & "] - " & .ErLog(i).ErrMsg & vbNewLine
      Next
    End With
  End Sub

  Private Sub tsbtnStackViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnStackViewer.Click
    frmStackViewer.Show()
  End Sub

  Private Sub txtPosition_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPosition.TextChanged
    Dim tb As TextBox

    ' Edits count only after loading and outside bSimLdg. While the program is not stopped, the
    ' text is put back to lCurPos, so the box cannot change position during a run.
    If bLoaded And Not bSimLdg Then
      tb = txtPosition
      If CTLe(iSimActDoc).bPgmStopped Then
        If IsNumeric(tb.Text) Then
          tb.ForeColor = Color.Black
          ' A numeric entry sets lCurPos and P, then runs "P = value" through the same shared
          ' strProgramLine and Process_Program_Line path a program line uses. A non-numeric entry
          ' only turns the text red.
          lCurPos = Val(tb.Text)
          CTLe(iSimActDoc).strReadSet_Var(False, "P", tb.Text, True)
          strProgramLine = "P = " & tb.Text
          Process_Program_Line(False)
          UpdateWatchList()
        Else
          tb.ForeColor = Color.Red
        End If
      Else
        tb.Text = lCurPos.ToString
      End If
      tb = Nothing
    End If
  End Sub

End Class
