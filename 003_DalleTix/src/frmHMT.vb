'HMT: turns the drive's hybrid motion on (AS = 1) or off (AS = 0)
Public Class frmHMT
    Inherits frmAssistantDialog

    Friend WithEvents ckbHybrid As New CheckBox With {.Text = "Hybrid Motion Enabled (AS)"}
    Private bHybrid As Boolean

    Public Sub New()
        MyBase.New("HMT")
        AddRow("", ckbHybrid)
    End Sub

    Protected Overrides Sub ShowValues()
        bHybrid = Val(strRead_Var("as")) <> 0
        ckbHybrid.Checked = bHybrid
    End Sub

    Private Sub ckbHybrid_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ckbHybrid.CheckedChanged
        ShowState(ckbHybrid, True, ckbHybrid.Checked <> bHybrid)
    End Sub

    Protected Overrides Function strCommand() As String
        Return "AS = " & If(ckbHybrid.Checked, 1, 0)
    End Function
End Class
