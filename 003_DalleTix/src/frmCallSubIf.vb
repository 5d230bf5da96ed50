'Call Sub If: CL to a label of the program when a condition holds
Public Class frmCallSubIf
    Inherits frmBranchCall
    Public Sub New()
        MyBase.New("Call Sub If", "CL", True)
    End Sub
End Class
