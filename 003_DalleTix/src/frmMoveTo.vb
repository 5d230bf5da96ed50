''' <summary>
''' Move to Position: MA to an absolute position or MR by a distance, starting from the position
''' counter; the flag ", 1" has the drive print its name when the move ends.
''' </summary>
Public Class frmMoveTo

    Protected Overrides Function strLines() As IEnumerable(Of String)
        Return {If(rbtnRelative.Checked, "MR ", "MA ") & txtPosition.Text.Trim & If(ckbReport.Checked, ", 1", "")}
    End Function
End Class
