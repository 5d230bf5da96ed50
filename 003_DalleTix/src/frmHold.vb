'Hold: H, the program waits till the motion ends, or H n, n milliseconds
Public Class frmHold
    Inherits frmAssistantDialog

    Friend WithEvents cboHold As New ComboBox With {.Width = 120, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents txtTime As New TextBox With {.Width = 80, .Enabled = False}

    Public Sub New()
        MyBase.New("Hold", True)
        cboHold.Items.AddRange({"Motion Ends", "Time Elapses"})
        cboHold.SelectedIndex = 0
        AddRow("Hold Until", cboHold)
        'A whole number of milliseconds from 1, when the hold is timed
        AddRow("Time (ms)", Rule(txtTime, Function(s) cboHold.SelectedIndex = 0 OrElse (IsNumeric(s) AndAlso Val(s) = Int(Val(s)) AndAlso Val(s) > 0)))
    End Sub

    Private Sub cboHold_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboHold.SelectedIndexChanged
        txtTime.Enabled = cboHold.SelectedIndex = 1
    End Sub

    Protected Overrides Function strLines() As String()
        Return {If(cboHold.SelectedIndex = 0, "H", "H " & CInt(Val(txtTime.Text)))}
    End Function
End Class
