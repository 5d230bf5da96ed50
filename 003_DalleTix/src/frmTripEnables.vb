'Trip Enables: TE = the sum of the trips enabled, TI 1, TP 2, TC 4, TT 8, TR 16, TA 32 and TM 64; a
'trip that the drive type does not have cannot be picked
Public Class frmTripEnables
    Inherits frmAssistantDialog

    Private ReadOnly strTrips() As String = {"TI", "TP", "TC", "TT", "TR", "TA", "TM"}
    Friend ReadOnly ckbTrip() As CheckBox = strTrips.Select(Function(s) New CheckBox With {.Text = s}).ToArray
    Private iTE As Integer

    Public Sub New()
        MyBase.New("Trip Enables", True)
        Dim strNames() As String = {"Input Trip", "Position Trip", "Trip On Capture", "Trip On Time", "Repeat Trip", "HMT Trip", "Trip No MnPwr"}
        For i As Integer = 0 To 6
            AddRow(strNames(i), ckbTrip(i))
            AddHandler ckbTrip(i).CheckedChanged, AddressOf ckbTrip_CheckedChanged
        Next
    End Sub

    Private Sub frmTripEnables_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        iTE = Val(strRead_Var("te"))
        For i As Integer = 0 To 6
            ckbTrip(i).Enabled = strRead_Var(strTrips(i)) <> "Error"
            ckbTrip(i).Checked = (iTE And 1 << i) <> 0
        Next
    End Sub

    'Blue when changed
    Private Sub ckbTrip_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        sender.ForeColor = If(sender.Checked <> ((iTE And 1 << Array.IndexOf(ckbTrip, sender)) <> 0), Color.Blue, Color.Black)
    End Sub

    Protected Overrides Function strLines() As String()
        Return {"TE = " & Enumerable.Range(0, 7).Sum(Function(i) If(ckbTrip(i).Checked, 1 << i, 0))}
    End Function
End Class
