' Routes the main window's menu and assistant commands. The Window and File menus use numeric item
' names as indexes into Windows and strFile_History. Several menu items open or close a tool
' window and keep the item's Checked mark in step with it. The programming assistant reads the
' active window's drive type into AssistantTypes. ConfigureAssistant and the button handlers use
' that value, so it must be set before either runs. Most assistant buttons show a modal dialog and
' then call ReturnFocusToActiveWindow; a few send a command straight through MakeLoad_Cmd.
Imports System.Drawing.Printing
Partial Public Class frmDalleTix
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Groups a page's column and row counts with the column and row where the page starts.
	''' </summary>
	Private Structure pageDetails
		Dim columns As Integer
		Dim rows As Integer
		Dim startCol As Integer
		Dim startRow As Integer
	End Structure

	Private Sub mnuCascade_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCascade.MouseUp
		Me.LayoutMdi(System.Windows.Forms.MdiLayout.Cascade)
	End Sub
	''' <summary>
	''' Only items whose Name is numeric are window entries, and the name is the index into Windows,
	''' so an item named "3" selects Windows(3). Items with other names are left to their own
	''' handlers.
	''' </summary>
	Private Sub mnuWindow_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuWindow.DropDownItemClicked
		Dim i As Integer
		If IsNumeric(e.ClickedItem.Name) Then
			i = CInt(Val(e.ClickedItem.Name))
			' Type 1 entries update iActiveDoc and use NE. Every other type updates iActiveCom and
			' uses NT, so the matching active index changes before the window comes forward.
			If Windows(i).Type = 1 Then
				iActiveDoc = Windows(i).Pointer
				' The window is restored first so that activating it shows it at normal size
				' rather than leaving it minimized.
				If NE(iActiveDoc).WindowState = FormWindowState.Minimized Then NE(iActiveDoc).WindowState = FormWindowState.Normal
				NE(iActiveDoc).Activate()
			Else
				iActiveCom = Windows(i).Pointer
				If NT(iActiveCom).WindowState = FormWindowState.Minimized Then NT(iActiveCom).WindowState = FormWindowState.Normal
				NT(iActiveCom).Activate()
			End If
		End If

	End Sub
	''' <summary>
	''' The device check uses iActiveCom, not ActiveWindow, so the refusal depends on the last
	''' selected window of that kind even when a document window has focus.
	''' </summary>
	Private Sub mnuRamViewer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRamViewer.Click
		If ANSI_Win(iActiveCom).Device = 8 Then
			MDMsgBox("Ram Viewer not available for Lynx/uLynx Drives", MsgBoxStyle.Information, "Ram Viewer", False, "")
			Exit Sub
		End If
		' Checked tracks whether the viewer is open. Disposing clears the My.Forms default
		' instance, so the next check creates a new viewer instead of reusing the old one.
		If Not mnuRamViewer.Checked Then
			mnuRamViewer.Checked = True
			My.Forms.frmRamViewer.Show(Me)
		Else
			mnuRamViewer.Checked = False
			My.Forms.frmRamViewer.Dispose()

		End If
	End Sub
	''' <summary>
	''' A history entry is refused only while the simulator menu is checked and the active
	''' document's program is running. With the simulator unchecked, the file loads into the current
	''' document window even if bPgmRunning is set.
	''' </summary>
	Private Sub mnuFile_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuFile.DropDownItemClicked
		If IsNumeric(e.ClickedItem.Name) Then
			If mnuSimulator.Checked Then
				If CTLe(iActiveDoc).bPgmRunning Then
					MDMsgBox("Simulator is Running!" & vbNewLine & "Stop Simulation, then Load new Program", MsgBoxStyle.Exclamation, "Simulator Running", False, "")
					Exit Sub
				End If
			End If
			PutDocInCurDocWin(strFile_History(CInt(Val(e.ClickedItem.Name))))
		End If
	End Sub
	''' <summary>
	''' Disposes the assistant dialogs so the next button click builds a fresh instance through
	''' My.Forms. Reading a My.Forms property creates the form if it doesn't exist, so a dialog that
	''' was never opened is created and disposed here.
	''' </summary>
	Friend Sub CloseForms()

		My.Forms.frmBranchTo.Dispose()
		My.Forms.frmBranchToIf.Dispose()
		My.Forms.frmCallSub.Dispose()
		My.Forms.frmCallSubIf.Dispose()
		My.Forms.frmCaptureTrip.Dispose()
		My.Forms.frmConfigAnalog.Dispose()
		My.Forms.frmConfigInput.Dispose()
		My.Forms.frmConfigMAMAnalog.Dispose()
		My.Forms.frmConfigOutput.Dispose()
		My.Forms.frmEncoder.Dispose()
		My.Forms.frmGlobalIOSettings.Dispose()
		My.Forms.frmGlobalMotionVars.Dispose()
		My.Forms.frmGlobalMAMIOSettings.Dispose()
		My.Forms.frmGlobalMotionVars.Dispose()
		My.Forms.frmGlobalUserVars.Dispose()
		My.Forms.frmHMT.Dispose()
		My.Forms.frmHold.Dispose()
		My.Forms.frmHoming.Dispose()
		My.Forms.frmInp2Var.Dispose()
		My.Forms.frmInpTrip.Dispose()
		My.Forms.frmLocalUserVar.Dispose()
		My.Forms.frmMAMPrint.Dispose()
		My.Forms.frmMath.Dispose()
		My.Forms.frmMoveTo.Dispose()
		My.Forms.frmPosTrip.Dispose()
		My.Forms.frmPrint.Dispose()
		My.Forms.frmSetMAMPosition.Dispose()
		My.Forms.frmSetOutputs.Dispose()
		My.Forms.frmSetPosition.Dispose()
		My.Forms.frmSlewAt.Dispose()
		My.Forms.frmStartPgmming.Dispose()
		My.Forms.frmTimeTrip.Dispose()
		My.Forms.frmTripEnables.Dispose()
		My.Forms.frmTripMainPwrLoss.Dispose()
		My.Forms.frmTripOnASStat.Dispose()
		My.Forms.frmConfigIO.Dispose()
		My.Forms.frmSet_MDI_MAI_Outputs.Dispose()
		My.Forms.frmAttenOut.Dispose()
		My.Forms.frmGlobalMDIIOSettings.Dispose()

	End Sub
	''' <summary>
	''' AssistantTypes is refreshed from the active window before the toggle is checked, even when
	''' the assistant is being closed. A window type other than 1 or 2 leaves the previous values in
	''' place. A type 2 window always gets LMDTyp 0, so ConfigureAssistant skips its LMD branch for
	''' it.
	''' </summary>
	Private Sub mnuAssistant_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAssistant.Click
		If ActiveWindow.Type = 1 Then
			AssistantTypes.DrvTyp = Doc_Win(ActiveWindow.Pointer).Device
			AssistantTypes.LMDTyp = Doc_Win(ActiveWindow.Pointer).LMD_Device
			AssistantTypes.WinTyp = 1
		ElseIf ActiveWindow.Type = 2 Then
			AssistantTypes.DrvTyp = ANSI_Win(ActiveWindow.Pointer).Device
			AssistantTypes.LMDTyp = 0
			AssistantTypes.WinTyp = 2
		End If
		If mnuAssistant.Checked Then
			pnlPgmmgAssistant.Visible = False
			pnlConfigAssistant.Visible = False
			mnuAssistant.Checked = False
			CloseForms()
		Else
			' Drive types 7 and 3 use the configuration panel. Type 8 exits before Checked is set,
			' so the menu stays unchecked and no settings are applied.
			If AssistantTypes.DrvTyp = 7 Or AssistantTypes.DrvTyp = 3 Then
				pnlConfigAssistant.Visible = True
			ElseIf AssistantTypes.DrvTyp = 8 Then
				MDMsgBox("Assistant for Lynx/uLynx is not available", MsgBoxStyle.Information, "Assistant", False, "")
				Exit Sub
			Else
				pnlPgmmgAssistant.Visible = True
				' On the programming panel, window type 2 shows the variables group and a document
				' window shows the program group, so only one group is visible.
				If AssistantTypes.WinTyp = 2 Then
					gbProgram.Visible = False
					gbVariables.Visible = True
				Else
					gbVariables.Visible = False
					gbProgram.Visible = True
				End If
			End If
			' Both panels go through ConfigureAssistant and then InitSettings, and both need the
			' AssistantTypes values filled in above.
			ConfigureAssistant(AssistantTypes, AssistantTypes.WinTyp)
			InitSettings(AssistantTypes.DrvTyp)
			mnuAssistant.Checked = True
		End If
	End Sub

	''' <summary>
	''' Each assistant button follows this pattern: show its dialog modally with this form as owner,
	''' then hand focus back to the active child window so typing goes on there. One handler serves
	''' both the standard and the MAM button.
	''' </summary>
	Private Sub btnMotionVariables_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMotionVariables.Click, btnMAMMotionVariables.Click
		My.Forms.frmGlobalMotionVars.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnGlobal_IO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGlobal_IO.Click
		' Drive types 5 and 6 get the MDI I/O settings form and every other type gets the general
		' one. Config inputs and set outputs make the same split, matching ConfigureAssistant
		' relabelling the inputs button "Config. IO" for those types.
		If AssistantTypes.DrvTyp = 6 Or AssistantTypes.DrvTyp = 5 Then
			My.Forms.frmGlobalMDIIOSettings.ShowDialog(Me)
		Else
			My.Forms.frmGlobalIOSettings.ShowDialog(Me)
		End If
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnUserVariables_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUserVariables.Click
		My.Forms.frmGlobalUserVars.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnStartPgmming_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStartPgmming.Click
		Dim strCmd As String
		With btnStartPgmming
			' The button caption holds the session state. Any caption other than "Start
			' Programming" means a session is open and the click ends it.
			If .Text = "Start Programming" Then
				My.Forms.frmStartPgmming.ShowDialog(Me)
			Else
				' Ending a programming session sends "pg" with the "End of Program" text, then
				' clears the programming flag of the active document only; its new variables are global again.
				strCmd = "pg"
				MakeLoad_Cmd(strCmd, "End of Program", True, False)
				' Restoring the caption and the group title means the next click starts a new
				' session.
				.Text = "Start Programming"
				gbGlobal.Text = "Global"
				bPgmming(iActiveDoc) = False
				bGlobal(iActiveDoc) = True
			End If
		End With
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnMovToPos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMovToPos.Click
		My.Forms.frmMoveTo.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnSlew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSlew.Click, btnMAM_Slew.Click
		My.Forms.frmSlewAt.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnSetPosition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetPosition.Click
		My.Forms.frmSetPosition.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnHoming_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHoming.Click
		My.Forms.frmHoming.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnEncoder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEncoder.Click
		My.Forms.frmEncoder.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnConfigInputs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigInputs.Click
		If AssistantTypes.DrvTyp = 6 Or AssistantTypes.DrvTyp = 5 Then
			My.Forms.frmConfigIO.ShowDialog(Me)
		Else
			My.Forms.frmConfigInput.ShowDialog(Me)
		End If
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnConfigOputputs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigOutputs.Click
		My.Forms.frmConfigOutput.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnConfigAnalog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigAnalog.Click
		My.Forms.frmConfigAnalog.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnSetOutputs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetOutputs.Click
		If AssistantTypes.DrvTyp = 6 Or AssistantTypes.DrvTyp = 5 Then
			My.Forms.frmSet_MDI_MAI_Outputs.ShowDialog(Me)
		Else
			My.Forms.frmSetOutputs.ShowDialog(Me)
		End If
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnAttenOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAttenOut.Click, btnMAM_AttenOut.Click
		My.Forms.frmAttenOut.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnBranchTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBranchTo.Click
		My.Forms.frmBranchTo.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnBranchIf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBranchIf.Click
		My.Forms.frmBranchToIf.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnd.Click
		' Sends the "e" command with empty text directly, with no dialog, using the same flags as
		' the end-of-program command.
		MakeLoad_Cmd("e", "", True, False)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnHold_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHold.Click
		My.Forms.frmHold.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnCallSub_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCallSub.Click
		My.Forms.frmCallSub.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnCallIf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCallIf.Click
		My.Forms.frmCallSubIf.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReturn.Click
		' Sends "Rt" directly in the same way as the end command.
		MakeLoad_Cmd("Rt", "", True, False)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click, btnVarPrint.Click
		My.Forms.frmPrint.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnHMT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHMT.Click, btnMAM_HMT.Click, btnVarHMT.Click
		My.Forms.frmHMT.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnInputTrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInputTrip.Click
		My.Forms.frmInpTrip.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnPosTrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPosTrip.Click
		My.Forms.frmPosTrip.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnTripOnTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTripOnTime.Click
		My.Forms.frmTimeTrip.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnTripOnCapture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTripOnCapture.Click
		My.Forms.frmCaptureTrip.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnHybridTrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHybridTrip.Click
		My.Forms.frmTripOnASStat.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnDeclareVar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeclareVar.Click, btnVarDeclareVar.Click
		My.Forms.frmLocalUserVar.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnSetVar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetVar.Click, btnVarSetVar.Click
		My.Forms.frmMath.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnInpVar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInpVar.Click
		My.Forms.frmInp2Var.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnTripOnMainPwrLoss_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTripOnMainPwrLoss.Click
		My.Forms.frmTripMainPwrLoss.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnTripEnables_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTripEnables.Click
		My.Forms.frmTripEnables.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Friend Sub ConfigureAssistant(ByVal DrvTyp As ASSISTANT, ByVal iWinTyp As Integer)

		' The main power loss button is hidden first, and only drive types 1 to 4 show it again.
		' Each branch sets only some buttons, so any button a branch doesn't touch keeps the
		' visibility an earlier call gave it.
		btnTripOnMainPwrLoss.Visible = False
		Select Case DrvTyp.DrvTyp
			Case 1, 2, 3
				btnConfigInputs.Text = "Config. Input"
				btnConfigOutputs.Visible = True
				btnAttenOut.Visible = True
				btnTripOnMainPwrLoss.Visible = True
				btnConfigAnalog.Visible = True
				' Drive types 1 to 3 with an LMD type choose from three button sets. For example,
				' DrvTyp 2 with LMDTyp 7 shows the encoder and HMT buttons but hides the analog
				' button that was just shown. LMD types outside the listed values leave those
				' buttons unchanged.
				If DrvTyp.LMDTyp > 0 Then
					Select Case DrvTyp.LMDTyp
						Case 0, 1, 2, 9, 10, 11
							btnEncoder.Visible = True
							btnHMT.Visible = True
							btnVarHMT.Visible = True
							btnHybridTrip.Visible = True
							btnMAM_HMT.Visible = True

						Case 6, 7, 8
							btnEncoder.Visible = True
							btnHMT.Visible = True
							btnVarHMT.Visible = True
							btnHybridTrip.Visible = True
							btnMAM_HMT.Visible = True
							btnConfigAnalog.Visible = False

						Case 3, 4, 5, 12, 13, 14
							btnEncoder.Visible = False
							btnHMT.Visible = False
							btnVarHMT.Visible = False
							btnHybridTrip.Visible = False
							btnMAM_HMT.Visible = False

					End Select
				Else
					' With no LMD type, drive types 1 and 2 show the variable HMT button. Type 3
					' adds nothing beyond the common buttons above.
					If DrvTyp.DrvTyp < 3 Then
						btnVarHMT.Visible = True
					End If

				End If
			' Drive type 4 keeps the encoder but hides analog, HMT, variable HMT and hybrid trip.
			Case 4
				btnConfigInputs.Text = "Config. Input"
				btnConfigOutputs.Visible = True
				btnAttenOut.Visible = True
				btnTripOnMainPwrLoss.Visible = True
				btnConfigAnalog.Visible = False
				btnEncoder.Visible = True
				btnHMT.Visible = False
				btnVarHMT.Visible = False
				btnHybridTrip.Visible = False
			' Types 5 and 6 share the I/O layout without outputs or attenuation. Only type 5 also
			' gets HMT and hybrid trip.
			Case 5, 6
				btnConfigInputs.Text = "Config. IO"
				btnConfigOutputs.Visible = False
				btnEncoder.Visible = True
				btnAttenOut.Visible = False

				If DrvTyp.DrvTyp = 5 Then
					btnHMT.Visible = True
					btnVarHMT.Visible = False
					btnHybridTrip.Visible = True
				Else
					btnHMT.Visible = False
					btnVarHMT.Visible = False
					btnHybridTrip.Visible = False
				End If
			' Type 7 only shows its two MAM buttons and hides nothing.
			Case 7
				btnMAM_AttenOut.Visible = True
				btnMAM_HMT.Visible = True
		End Select

	End Sub
	Private Sub btnMAM_Counters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMAM_Counters.Click
		My.Forms.frmSetMAMPosition.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnMAM_IO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMAM_IO.Click
		My.Forms.frmGlobalMAMIOSettings.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnMAM_Analog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMAM_Analog.Click
		My.Forms.frmConfigMAMAnalog.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub btnMAM_Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMAM_Print.Click
		My.Forms.frmMAMPrint.ShowDialog(Me)
		ReturnFocusToActiveWindow()
	End Sub
	Private Sub tsbtnProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnProperties.Click
		' Type 1 windows open the editor settings and type 2 windows open the terminal settings.
		' Any other window type does nothing.
		If ActiveWindow.Type = 1 Then
			CTLe(ActiveWindow.Pointer).Get_Set_Editor_Settings()
		ElseIf ActiveWindow.Type = 2 Then
			NT(ActiveWindow.Pointer).CTLt.Get_Set_Terminal_Settings(sender)
		End If
	End Sub
	Private Sub undo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles undo.Click
		' The check uses ActiveWindow, but the undo acts on CTLe(iActiveDoc), so iActiveDoc must
		' point at the focused document. CanUndo keeps the call from running when there is nothing
		' to undo.
		If ActiveWindow.Type = 1 Then
			With CTLe(iActiveDoc).rtbEditor
				If .CanUndo Then .Undo()
			End With
		End If
	End Sub
	Private Sub redo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles redo.Click
		If ActiveWindow.Type = 1 Then
			' Same precondition as undo: the redo acts on iActiveDoc's editor.
			With CTLe(iActiveDoc).rtbEditor
				If .CanRedo Then .Redo()
			End With
		End If
	End Sub
	Private Sub find_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles find.Click
		If ActiveWindow.Type = 1 Then
			' Find and replace share Find_Replace and are told apart only by the mode string
			' passed in.
			CTLe(iActiveDoc).Find_Replace("find")
		End If
	End Sub
	Private Sub replace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles replace.Click
		If ActiveWindow.Type = 1 Then
			CTLe(iActiveDoc).Find_Replace("replace")
		End If
	End Sub
	Private Sub findnext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles findnext.Click
		If ActiveWindow.Type = 1 Then
			CTLe(iActiveDoc).Find_Next()
		End If
	End Sub
	Private Sub mnuRemapDrive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemapDrive.Click
		My.Forms.frmReMapDrive.ShowDialog(Me)
	End Sub
	Private Sub mnuMotionAnalyzer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMotionAnalyzer.Click
		' Same open and close toggle as the RAM viewer, with no device check.
		If Not mnuMotionAnalyzer.Checked Then
			mnuMotionAnalyzer.Checked = True
			My.Forms.frmMotionAnalyzer.Show(Me)
		Else
			mnuMotionAnalyzer.Checked = False
			My.Forms.frmMotionAnalyzer.Dispose()
		End If
	End Sub
	Private Sub mnuShaftFlatPos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShaftFlatPos.Click
		My.Forms.frmSetShaftFlat.ShowDialog(Me)
	End Sub
	Private Sub mnuMotorPWMSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMotorPWMSettings.Click
		' bPWM_BadComm is cleared before Show. If it is true once Show returns, the form is
		' disposed at once. Checked is read here but not changed by this handler.
		If Not mnuMotorPWMSettings.Checked Then
			bPWM_BadComm = False
			My.Forms.frmPWM_Settings.Show(Me)
			If bPWM_BadComm Then
				My.Forms.frmPWM_Settings.Dispose()
			End If
		Else
			My.Forms.frmPWM_Settings.Dispose()

		End If
	End Sub
	Private Sub mnuEthernet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEthernet.Click
		' Launches whatever procLMDxE holds. Process.Start throws if that target cannot be
		' started, and nothing here catches the error. The next two handlers do the same with
		' their own variables.
		Process.Start(procLMDxE)
	End Sub
	Private Sub mnuPulseAndDir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPulseAndDir.Click
		Process.Start(procLMDxP)
	End Sub
	Private Sub mnuCANopen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCANopen.Click
		Process.Start(procLMDxA)
	End Sub

	Private Sub mnuDriveSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDriveSettings.Click
		' Same checked toggle as the other tool windows. Disposing lets My.Forms build a new
		' settings form on the next open.
		If Not mnuDriveSettings.Checked Then
			mnuDriveSettings.Checked = True
			My.Forms.frmDriveSettings.Show(Me)
		Else
			mnuDriveSettings.Checked = False
			My.Forms.frmDriveSettings.Dispose()

		End If
	End Sub
	Private Sub mnuUpgrade_Click(ByVal sender As Object, ByVal e As System.EventArgs)
	End Sub
End Class
