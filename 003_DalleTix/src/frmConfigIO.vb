''' <summary>
''' Config. IO (drive types 5 and 6): the type, active level and source/sink of IO 1-4 and 9-12,
''' Sn = type, active, srcsnk. Their types are the inputs' and the outputs' a drive of the type takes:
''' no STALL or ATTNOUT, and LR, ASACTV and MUACTV on drive type 5 only.
''' </summary>
Public Class frmConfigIO
    Inherits IODialog

    Public Sub New()
        Text = "Configure I/O"
        Dim Codes() As Integer = iInputs.Concat(iOutputs.Where(Function(c) c <> 19 And c <> 29 And _
                                 (AssistantTypes.DrvTyp = 5 Or Not {21, 24, 25}.Contains(c)))).ToArray
        For Each i As Integer In {1, 2, 3, 4, 9, 10, 11, 12}
            AddRow("IO " & i, Port(i), "S" & i & " = ", Codes, True)
        Next
    End Sub
End Class
