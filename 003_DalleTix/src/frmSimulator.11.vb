' Event handlers for the simulator form: editing the simulated position and velocity, feeding
' typed input to the program or running immediate-mode lines from the print console, switching
' analog input spinners between counts and units, picking a sample rate, handling the trip timer
' and sorting the watch list. Most handlers write program variables through
' CTLe(iSimActDoc).strREADSET_VAR, so they act on the active editor document. Module-level fields
' such as lCurPos, lCurVel, strInputVar and strInputResponse carry state from one event to the
' next.
Imports System.Math
Imports DalleTix.StartUpModule

Partial Public Class frmSimulator
    Inherits System.Windows.Forms.Form

#Region "Form Events"

    ''' <summary>
    ''' Does nothing while bLoaded is false or bSimLdg is true. While the program runs, the box is
    ''' reset to lCurVel, which discards the user's edit. While it is stopped, numeric text is
    ''' stored in lCurVel and "V", and non-numeric text only turns red.
    ''' </summary>
    Private Sub txtVelocity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVelocity.TextChanged
        Dim tb As TextBox = sender

        If bLoaded And bSimLdg = False Then
            If CTLe(iSimActDoc).bPgmStopped Then
                If IsNumeric(tb.Text) Then
                    tb.ForeColor = Color.Black
                    lCurVel = Val(tb.Text)
                    CTLe(iSimActDoc).strREADSET_VAR(0, "V", tb.Text, 1)
                Else
                    tb.ForeColor = Color.Red
                End If
            Else
                tb.Text = lCurVel.ToString
            End If
        End If
    End Sub

    Private Sub tsmnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmnuPosCopy.Click
        Clipboard.Clear()
        Clipboard.SetText(txtPosition.Text)
    End Sub

    ''' <summary>
    ''' Acts only when the clipboard holds numeric text. Otherwise the box, lCurPos and "P" are left
    ''' as they were.
    ''' </summary>
    Private Sub tsmnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmnuPosPaste.Click
        If Clipboard.ContainsText = True Then
            If IsNumeric(Clipboard.GetText) Then
                txtPosition.Text = Clipboard.GetText
                lCurPos = Val(txtPosition.Text)
                CTLe(iSimActDoc).strREADSET_VAR(0, "P", txtPosition.Text, 1)
            End If
        End If
    End Sub

    Private Sub tsmnuSetZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmnuPosSetZero.Click
        txtPosition.Text = "0"
        lCurPos = 0
        CTLe(iSimActDoc).strREADSET_VAR(0, "P", txtPosition.Text, 1)
    End Sub

    Private Sub tsmnuVelCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmnuVelCopy.Click
        Clipboard.Clear()
        Clipboard.SetText(txtVelocity.Text)
    End Sub

    ''' <summary>
    ''' Besides "V", sets "mv" to "1" for any nonzero pasted value and to "0" for zero, so the two
    ''' variables stay consistent.
    ''' </summary>
    Private Sub tsmnuVelPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmnuVelPaste.Click
        If Clipboard.ContainsText = True Then
            If IsNumeric(Clipboard.GetText) Then
                txtVelocity.Text = Clipboard.GetText
                lCurVel = Val(txtVelocity.Text)
                CTLe(iSimActDoc).strREADSET_VAR(0, "V", txtVelocity.Text, 1)
                If lCurVel = 0 Then
                    CTLe(iSimActDoc).strREADSET_VAR(0, "mv", "0", 1)
                Else
                    CTLe(iSimActDoc).strREADSET_VAR(0, "mv", "1", 1)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears "mv" along with "V", matching what pasting a zero does.
    ''' </summary>
    Private Sub tsmnuVelSetZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmnuVelSetZero.Click
        txtVelocity.Text = "0"
        lCurVel = 0
        CTLe(iSimActDoc).strREADSET_VAR(0, "V", txtVelocity.Text, 1)
        CTLe(iSimActDoc).strREADSET_VAR(0, "mv", "0", 1)
    End Sub

    ''' <summary>
    ''' Has two modes. While an input is pending for a named variable, only digits, "." and "-" are
    ''' collected, and Enter commits them. Otherwise every key is collected, and Enter runs the
    ''' buffer as an immediate-mode program line.
    ''' </summary>
    Private Sub txtPrintConsole_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrintConsole.KeyPress
        If bInputPending And strInputVar.Length > 0 Then
            If e.KeyChar = ChrW(13) Then
                bInputPending = False
                ' Clears "if" first and then stores the answer. An empty answer stores 0.
                CTLe(iSimActDoc).strREADSET_VAR(0, "if", "0", 1)
                If strInputResponse.Length > 0 Then
                    ' Val stops at the first character it cannot parse, so "1.2-3" stores 1.2 and
                    ' a lone "-" stores 0.
                    CTLe(iSimActDoc).strREADSET_VAR(0, strInputVar, Val(strInputResponse).ToString, 1)
                Else
                    CTLe(iSimActDoc).strREADSET_VAR(0, strInputVar, 0, 1)
                End If
                strInputVar = "" : strInputResponse = ""
            ElseIf IsNumeric(e.KeyChar) Then
                strInputResponse = strInputResponse & e.KeyChar
            ElseIf e.KeyChar = "." Or e.KeyChar = "-" Then
                strInputResponse = strInputResponse & e.KeyChar
            End If
        ElseIf e.KeyChar = ChrW(13) Then
            ' Process_Program_Line works on strProgramLine, so the current line is saved and
            ' restored around the immediate command.
            strSave_ProgramLine = strProgramLine
            strProgramLine = strInputResponse
            txtPrintConsole.SelectedText = ChrW(13) & ChrW(10)
            bImmediateModeCmd = True
            Me.Process_Program_Line(False)
            strProgramLine = strSave_ProgramLine
            strInputResponse = ""
        Else
            ' Any other key, including control characters such as Backspace, is appended to the
            ' buffer as it is.
            strInputResponse = strInputResponse & e.KeyChar
        End If
    End Sub

    ''' <summary>
    ''' Uses slot 5 of INPS and treats a type of 0 as 9. A label that currently shows a unit name
    ''' means the spinner switches to counts next; any other label means it switches back to units.
    ''' </summary>
    Private Sub lblAnalog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAnalog.Click
        Dim iTyp As Integer, iAct As Integer, bCts As Boolean, tb As Label
        iLine = 5
        iTyp = INPS(iLine).Type : If iTyp = 0 Then iTyp = 9
        iAct = INPS(iLine).Active
        tb = lblAnalog
        If tb.Text = "Analog" Or tb.Text = "Volts In" Or tb.Text = "mA In" Then
            bCts = True
        Else
            bCts = False
        End If
        Call SetAnalogUnits(bCts, iTyp, iAct)
    End Sub
    ''' <summary>
    ''' Converts the spinner's current value instead of resetting it. Each branch reads the old
    ''' Maximum and Minimum before assigning new ones, so the steps must stay in this order.
    ''' </summary>
    Private Sub SetAnalogUnits(bCts As Boolean, iTyp As Integer, iAct As Integer)
        Dim iVal As Integer, sVal As Single
        If bCts Then
            sVal = nudAnalogIn.Value
            If iTyp = 9 Then
                ' Example: 2.5 with a Maximum of 5 gives Round(2.5/5*4096) = 2048 counts.
                iVal = Round(sVal / nudAnalogIn.Maximum * 4096)
            Else
                ' Other types scale over the span. Example: 12 with Minimum 4 and Maximum 20 gives
                ' 12/16*4096 = 3072, and the next step adds 205 to make 3277.
                iVal = Round(sVal / (nudAnalogIn.Maximum - nudAnalogIn.Minimum) * 4096)
                If nudAnalogIn.Minimum = 4 Then
                    iVal = iVal + 205
                    nudAnalogIn.Minimum = 205
                Else
                    nudAnalogIn.Minimum = 0
                End If
            End If
            lblAnalog.Text = "Counts"
            nudAnalogIn.Maximum = 4095
            ' The cap matters at full scale, where 5 of 5 gives 4096 and is held to 4095.
            nudAnalogIn.Value = CInt(Min(iVal, 4095))
            nudAnalogIn.Increment = 1
            nudAnalogIn.DecimalPlaces = 0
        Else
            ' Back to units: counts are divided by the current Maximum of 4095 and multiplied by a
            ' full scale chosen by type and iAct: 5 or 10 for type 9, 20 otherwise.
            iVal = CInt(nudAnalogIn.Value)
            If iTyp = 9 Then
                lblAnalog.Text = "Volts In"
                If iAct = 0 Then
                    sVal = iVal / CSng(nudAnalogIn.Maximum) * 5
                    nudAnalogIn.Maximum = 5
                Else
                    sVal = iVal / CSng(nudAnalogIn.Maximum) * 10
                    nudAnalogIn.Maximum = 10
                End If
                nudAnalogIn.Minimum = 0
                ' The count never exceeds the old Maximum, so the result stays inside the new
                ' range, which NumericUpDown requires or it throws.
                nudAnalogIn.Value = sVal
                nudAnalogIn.Increment = 0.1
                nudAnalogIn.DecimalPlaces = 1
            Else
                lblAnalog.Text = "mA In"
                If iAct = 0 Then
                    sVal = iVal / CSng(nudAnalogIn.Maximum) * 20
                    nudAnalogIn.Maximum = 20
                    nudAnalogIn.Minimum = 0
                Else
                    sVal = iVal / CSng(nudAnalogIn.Maximum) * 20
                    nudAnalogIn.Maximum = 20
                    nudAnalogIn.Minimum = 0
                End If
                nudAnalogIn.Value = Round(sVal, 3)
                nudAnalogIn.Increment = 0.001
                nudAnalogIn.DecimalPlaces = 3
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects from the start of editor line iLine-1 (zero-based) to the start of line iLine and
    ''' returns that text, including its line break. The iLine parameter hides the field of the same
    ''' name. When iLine is 0, the selection is empty. Afterwards the caret is left at the line
    ''' start with nothing selected.
    ''' </summary>
    Private Function strGetHighlightedline(iLine As Integer) As String
        Dim tb As userctlEditor
        Dim strpgmline As String = ""
        tb = CTLe(iSimActDoc)
        If iLine > 0 Then
            tb.rtbEditor.SelectionStart = tb.rtbEditor.GetFirstCharIndexFromLine(iLine - 1)
        Else
            tb.rtbEditor.SelectionStart = 0
        End If
        tb.rtbEditor.SelectionLength = tb.rtbEditor.GetFirstCharIndexFromLine(iLine) - tb.rtbEditor.SelectionStart
        strpgmline = tb.rtbEditor.SelectedText
        tb.rtbEditor.SelectionLength = 0
        tb = Nothing
        Return strpgmline
    End Function
    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Me.Dispose()
    End Sub
#End Region

#Region "IO Forms Routines"

    ''' <summary>
    ''' Performs the same toggle for lblIO5 and nudIO5 using slot 5 of IOS, with a 0 to 1023 count
    ''' range. In mA mode with a nonzero iAct, Minimum becomes 4 and 205 is added to the count
    ''' before scaling.
    ''' </summary>
    Private Sub lblAnalog_MDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblIO5.Click
        Dim iTyp As Integer, iAct As Integer, iVal As Integer, bCts As Boolean, sVal As Single, tb As Label
        iLine = 5
        iTyp = IOS(iLine).Type : If iTyp = 0 Then iTyp = 9
        iAct = IOS(iLine).Active
        tb = lblIO5
        If tb.Text = "Analog" Or tb.Text = "Volts In" Or tb.Text = "mA In" Then
            bCts = True
        Else
            bCts = False
        End If
        If bCts Then
            sVal = nudIO5.Value
            If iTyp = 9 Then
                ' Type 9 scales by 1023, and other types by 1024 over the span. Example: 2.5 of 5
                ' gives Round(511.5), and Math.Round rounds half to even, so the result is 512.
                iVal = Round(sVal / nudIO5.Maximum * 1023)
            Else
                iVal = Round(sVal / (nudIO5.Maximum - nudIO5.Minimum) * 1024)
                If nudIO5.Minimum = 4 Then
                    iVal = iVal + 205
                    nudIO5.Minimum = 205
                Else
                    nudIO5.Minimum = 0
                End If
            End If
            lblIO5.Text = "Counts"
            nudIO5.Maximum = 1023
            nudIO5.Value = CInt(Min(iVal, 1023))
            nudIO5.Increment = 1
            nudIO5.DecimalPlaces = 0
        Else
            iVal = CInt(nudIO5.Value)
            If iTyp = 9 Then
                lblIO5.Text = "Volts In"
                If iAct = 0 Then
                    sVal = iVal / CSng(nudIO5.Maximum) * 5
                    nudIO5.Maximum = 5
                Else
                    sVal = iVal / CSng(nudIO5.Maximum) * 10
                    nudIO5.Maximum = 10
                End If
                nudIO5.Minimum = 0
            Else
                lblIO5.Text = "mA In"
                If iAct = 0 Then
                    sVal = iVal / CSng(nudIO5.Maximum) * 20
                    nudIO5.Maximum = 20
                    nudIO5.Minimum = 0
                Else
                    ' Example: 512 counts with Maximum 1023 gives (512+205)/1023*20, which is
                    ' about 14.018.
                    sVal = (iVal + 205) / CSng(nudIO5.Maximum) * 20
                    nudIO5.Maximum = 20
                    nudIO5.Minimum = 4
                End If
            End If
            ' Unlike SetAnalogUnits, this applies to both unit branches, so volts are also shown
            ' with three decimals.
            nudIO5.Value = Round(sVal, 3)
            nudIO5.Increment = 0.001
            nudIO5.DecimalPlaces = 3
        End If
    End Sub

    ''' <summary>
    ''' One handler serves every rate item. It unchecks the item kept in LastSender, checks the
    ''' sender, and reads the number before " S" in the sender's text into sRate. For a text such as
    ''' "10 Sec", Index is 3 and sRate is 10. The calls on sender are late-bound.
    ''' </summary>
    Private Sub tsmnu1mSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmnu1mSec.Click, tsmnu2mSec.Click, tsmnu5mSec.Click, tsmnu10mSec.Click, tsmnu20mSec.Click, tsmnu50mSec.Click, tsmnu100mSec.Click, tsmnu200mSec.Click, tsmnu500mSec.Click, tsmnu1Sec.Click, tsmnu2Sec.Click, tsmnu5Sec.Click, tsmnu10Sec.Click
        Dim Index As Integer
        If Not IsNothing(LastSender) Then LastSender.checked = False
        sender.checked = True
        Index = InStr(sender.text, " S")
        sRate = Val(Mid(sender.text, 1, Index - 1))
        LastSender = sender
    End Sub

    Private Sub ckbClrGrph_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckbClrGrph.CheckedChanged
        'CLEAR GRAPH
        If ckbClrGrph.Checked Then
            ' Indeterminate keeps Checked true while clearing, so no event fires. Setting
            ' Unchecked afterwards re-raises CheckedChanged, but Checked is then false, so the box
            ' behaves like a push button.
            ckbClrGrph.CheckState = CheckState.Indeterminate
            Call Clear_Graph()
            ckbClrGrph.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' A one-shot timer: it stops itself and clears bTripOnTime before touching the program
    ''' variables.
    ''' </summary>
    Private Sub Trip_Tmr_Tick(sender As System.Object, e As System.EventArgs) Handles Trip_Tmr.Tick
        Trip_Tmr.Stop()
        Me.bTripOnTime = False
        Dim mcode_Var As MCode_VAR
        Dim te As Integer, tt As Integer
        With CTLe(iSimActDoc)
            '************Set M62 = 0 ************
            mcode_Var = .mcRead_MCodeVar("te")
            ' Masking with &HF7 clears bit 3 and also drops everything above the low byte. For
            ' example, &H1C becomes &H14.
            te = CInt(Val(mcode_Var.VAL)) And &HF7
            Call .strReadSet_Var(False, "te", te.ToString, 0)
            '************TRIP LOCATION************
            mcode_Var = .mcRead_MCodeVar("tt")
            '************Branch to line in saved program************
            tt = CInt(mcode_Var.VAL2)
            ' Jumps to the line held in VAL2 of "tt" only when iPushPopStack(True, False, False)
            ' returns 0.
            If iPushPopStack(True, False, False) = 0 Then
                .iPgmCurLine = tt
            End If
        End With
    End Sub
#End Region

#Region "Watch List Form Routines"

    Private Sub alphadwn_Click(sender As System.Object, e As System.EventArgs) Handles alphadwn.Click
        ' Setting Sorting makes the ListView re-sort its items by text immediately.
        lvWatchList.Sorting = SortOrder.Ascending
    End Sub

    Private Sub alphaup_Click(sender As System.Object, e As System.EventArgs) Handles alphaup.Click
        lvWatchList.Sorting = SortOrder.Descending ' Sort in descending order.
    End Sub

    Private Sub asentered_Click(sender As System.Object, e As System.EventArgs) Handles asentered.Click
        ' Setting None does not restore the original order, so the list is refilled to bring back
        ' the entry order.
        lvWatchList.Sorting = SortOrder.None
        Call FillWatchWindow()
    End Sub
#End Region

End Class
