''' <summary>
''' Slew at Velocity (Motion group, and the MAM panel): SL at a velocity, starting from VM.
''' </summary>
Public Class frmSlewAt

    'At most 10000 full steps a second either way at the program's microstep resolution (the
    'simulator's ASIC range)
    Protected Overrides Function bValid(ByVal ctl As Control) As Boolean
        Dim dMax As Double = 10000 * Val(strRead_Var("MS"))
        Return bWhole(ctl.Text, -dMax, dMax)
    End Function

    Protected Overrides Function strLines() As IEnumerable(Of String)
        Return {"SL " & txtVelocity.Text.Trim}
    End Function
End Class
