'Trip Enables: TE = the sum of the trips enabled, TI 1, TP 2, TC 4, TT 8, TR 16, TA 32 and TM 64; a
'trip that the drive type does not have cannot be picked
Public Class frmTripEnables
    Inherits frmAssistantDialog

    Private ReadOnly strTrips() As String = {"TI", "TP", "TC", "TT", "TR", "TA", "TM"}
    Friend ReadOnly ckbTrip() As CheckBox
    Private iTE As Integer

    Public Sub New()
        MyBase.New("Trip Enables")
        ckbTrip = {"Input Trip", "Position Trip", "Trip On Capture", "Trip On Time", "Repeat Trip", "HMT Trip", "Trip On Main Power Loss"}. _
            Select(Function(s, i) New CheckBox With {.Text = s & " (" & strTrips(i) & ")"}).ToArray
        For Each C As CheckBox In ckbTrip
            AddRow("", C)
            AddHandler C.CheckedChanged, AddressOf ckbTrip_CheckedChanged
        Next
    End Sub

    Protected Overrides Sub ShowValues()
        iTE = Val(strRead_Var("te"))
        For i As Integer = 0 To 6
            ckbTrip(i).Enabled = strRead_Var(strTrips(i)) <> "Error"
            ckbTrip(i).Checked = (iTE And 1 << i) <> 0
        Next
    End Sub

    Private Sub ckbTrip_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ShowState(sender, True, sender.Checked <> ((iTE And 1 << Array.IndexOf(ckbTrip, sender)) <> 0))
    End Sub

    Protected Overrides Function strCommand() As String
        Return "TE = " & Enumerable.Range(0, 7).Sum(Function(i) If(ckbTrip(i).Checked, 1 << i, 0))
    End Function
End Class
