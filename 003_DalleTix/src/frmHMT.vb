'HMT: turns the drive's hybrid motion on (AS = 1) or off (AS = 0)
Public Class frmHMT
    Inherits frmAssistantDialog

    Friend WithEvents ckbHybrid As New CheckBox With {.Text = "On (AS)"}
    ''' <summary>
    ''' AS as read at load; the box turns blue when it differs.
    ''' </summary>
    Private bHybrid As Boolean

    Public Sub New()
        MyBase.New("HMT", True)
        AddRow("Hybrid Motion", ckbHybrid)
    End Sub

    Private Sub frmHMT_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Any non-zero value counts as on; text Val can't read gives 0, off.
        bHybrid = Val(strRead_Var("as")) <> 0
        ckbHybrid.Checked = bHybrid
    End Sub

    'Blue when changed
    Private Sub ckbHybrid_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ckbHybrid.CheckedChanged
        ckbHybrid.ForeColor = If(ckbHybrid.Checked <> bHybrid, Color.Blue, Color.Black)
    End Sub

    Protected Overrides Function strLines() As String()
        ' AS is written every time, as 1 or 0, even when unchanged.
        Return {"AS = " & If(ckbHybrid.Checked, 1, 0)}
    End Function
End Class
