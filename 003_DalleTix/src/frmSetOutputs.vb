''' <summary>
''' Set Outputs (drive types 1-4): switches outputs 1-3 that are USER OUTPUTs, On = 0 or 1 (n 1-3).
''' </summary>
Public Class frmSetOutputs
    Inherits IODialog

    Public Sub New()
        Text = "Set Outputs"
        For i As Integer = 1 To 3
            Dim strO As String = "O" & i
            AddOutput("Output " & i, Port(8 + i), Function() Val(strRead_Var(strO)) <> 0)
        Next
    End Sub

    Protected Overrides Function Lines() As List(Of String())
        Lines = New List(Of String())
        For i As Integer = 1 To 3
            If Outputs(i - 1).Enabled And bSend(Outputs(i - 1)) Then Lines.Add({"O" & i & " = " & If(Outputs(i - 1).Checked, 1, 0), ""})
        Next
    End Function
End Class
