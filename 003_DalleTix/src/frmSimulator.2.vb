Imports DalleTix.StartUpModule

Partial Public Class frmSimulator
    Inherits System.Windows.Forms.Form

    Private Sub frmSimulator_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        '########################################################################################
        'Called upon disposition of this form.
        'Performs any processing necessary before disposing of this form.
        '----------------------------------------------------------------------------------------
        'HISTORY:
        '30 Jun 2010    New.
        '########################################################################################

        frmDalleTix.mnuSimulator.Checked = False             'uncheck View->Simulator menu item

        'Stop the clock ticking
        MSecTmr.Stop()
        ' The flag is set after the timer has stopped, when no further ticks of this Windows Forms
        ' timer can be raised.
        bMSecDone = True

        'Stop the trippers from blinking
        bIniting = True
        MotionTmr.Stop()
        ' bMoving is cleared only after MotionTmr has stopped, so no motion tick runs with the
        ' flag already False.
        bMoving = False

        'Halt the program that was running
        RunPgmTmr.Stop()
        ' bIniting is True only while MotionTmr and RunPgmTmr are being stopped, and is False
        ' again before the document's run state below is reset.
        bIniting = False
        ' CTLe and NE are both indexed by iSimActDoc, so the run-state reset here and the focus
        ' change below act on the same document.
        With CTLe(iSimActDoc)
            ' A highlighted line number of zero means no line is highlighted, so the unhighlight
            ' call is skipped in that case.
            If .iHighlightedLine <> 0 Then
                .Highlight_Line(.iHighlightedLine, False)
            End If
            ' The current line and the stepping, running and paused flags are all cleared
            ' together, leaving the document in the not-running state.
            .iPgmCurLine = 0
            .bPgmStepping = False
            .bPgmRunning = False
            .bPgmPaused = False
            .Clear_BrkPts()
            ' Breakpoint and watch commands are switched off here, so they stay disabled once the
            ' simulator window has gone.
            .toggleBP.Enabled = False
            .clearBPs.Enabled = False
            .addwatch.Enabled = False
        End With
        txtErrorMsg.Text = ""

        'Destroy the stack window
        If Not IsNothing(frmStackViewer) Then
            frmStackViewer.Dispose()
        End If

        'Set focus to the terminal
        If Not bDisposing AndAlso Not IsNothing(NE(iSimActDoc)) Then     'not while the program quits: the editor has gone
            NE(iSimActDoc).Focus()
        End If
    End Sub
End Class
