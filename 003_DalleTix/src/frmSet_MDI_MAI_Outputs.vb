''' <summary>
''' Set Outputs (drive types 5 and 6): switches the IO points that are USER OUTPUTs at once, OT = mask,
''' IO 1-4 in bits 0-3 and IO 9-12 in bits 4-7.
''' </summary>
Public Class frmSet_MDI_MAI_Outputs
    Inherits IODialog

    Public Sub New()
        Text = "Set Outputs"
        Dim iPoints() As Integer = {1, 2, 3, 4, 9, 10, 11, 12}
        For i As Integer = 0 To 7
            Dim iBit As Integer = 1 << i
            AddOutput("IO " & iPoints(i), Port(iPoints(i)), Function() (Val(strRead_Var("OT")) And iBit) <> 0)
        Next
    End Sub

    Protected Overrides Function Lines() As List(Of String())
        Lines = New List(Of String())
        Dim iOT As Integer = 0
        For i As Integer = 0 To 7
            If Outputs(i).Checked Then iOT += 1 << i
        Next
        If Outputs.Any(Function(C) bSend(C)) Then Lines.Add({"OT = " & iOT, ""})
    End Function
End Class
