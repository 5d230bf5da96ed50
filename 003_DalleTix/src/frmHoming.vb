''' <summary>
''' Homing: HM (to the home switch) or HI (to the encoder's index mark) with the homing type 1-4,
''' the directions the simulator takes: first at VM towards the switch, then at VI off it.
''' </summary>
Public Class frmHoming

    Private Sub frmHoming_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cboHome.SelectedIndex = 0
        cboType.SelectedIndex = 0
        lblVelocities.Text = "Slews at VM = " & strRead_Var("VM") & ", creeps off the switch at VI = " & strRead_Var("VI")
    End Sub

    Protected Overrides Function strLines() As IEnumerable(Of String)
        Return {If(cboHome.SelectedIndex = 1, "HI ", "HM ") & cboType.SelectedIndex + 1}
    End Function
End Class
