''' <summary>
''' Motion Variables (Global group, and the MAM panel): microstep resolution, acceleration,
''' deceleration, initial and maximum velocity and the run and hold currents, as "NAME = value".
''' </summary>
Public Class frmGlobalMotionVars

    Private Sub frmGlobalMotionVars_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cboMS.Items.AddRange(MSELs.Cast(Of Object).ToArray)
    End Sub

    ''' <summary>
    ''' The motion analyzer's limits: A and D 65 to 1,100,000,000; VI below VM, and VM at most 10000
    ''' full steps a second at the resolution chosen (2,560,000 at MS 256); currents in percent.
    ''' </summary>
    Protected Overrides Function bValid(ByVal ctl As Control) As Boolean
        Select Case ctl.Tag
            Case "MS" : Return cboMS.SelectedIndex >= 0
            Case "A", "D" : Return bWhole(ctl.Text, 65, 1100000000)
            Case "VI" : Return bWhole(ctl.Text, 0, Val(txtVM.Text) - 1)
            Case "VM" : Return bWhole(ctl.Text, Val(txtVI.Text) + 1, 10000 * Val(cboMS.Text))
            Case "RC" : Return bWhole(ctl.Text, 1, 100)
            Case Else : Return bWhole(ctl.Text, 0, 100)
        End Select
    End Function
End Class
