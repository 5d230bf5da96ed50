' When the form closes, it disposes itself, and the Disposed handler then unchecks the main form's
' Motion Analyzer menu item and copies the window position and the calculation inputs, including
' the S-curve checkbox, into the MA_ variables.
Partial Public Class frmMotionAnalyzer
    Inherits System.Windows.Forms.Form

    Private Sub frmMotionAnalyzer_Disposed(sender As Object, _
    e As System.EventArgs) _
    Handles Me.Disposed
        'uncheck menu item in main form
        With frmDalleTix.mnuMotionAnalyzer
            .Checked = False
        End With

        'store location and parameters
        With Me
            MA_LEFT = .Left
            MA_TOP = .Top

            'store calc settings
            MA_VM = nudVM.Value
            MA_VS = nudVS.Value
            MA_VI = nudVI.Value
            MA_A = nudA.Value
            MA_D = nudD.Value
            MA_SC = ckbSCurves.Checked
            MA_AT = nudAT.Value
            MA_DT = nudDT.Value
            MA_AJ = nudAJ.Value
            MA_DJ = nudDJ.Value
            MA_S = nudDist_Pos.Value

        End With


    End Sub

    Private Sub frmMotionAnalyzer_FormClosed(sender As Object, _
        e As System.Windows.Forms.FormClosedEventArgs) _
        Handles Me.FormClosed
        ' Disposing here raises the Disposed handler above, which is where the position and
        ' settings get saved.
        Me.Dispose()
    End Sub

End Class
