'Call Sub: CL, a call of the subroutine at a label of the program
Public Class frmCallSub
    Inherits frmBranchCall
    Public Sub New()
        MyBase.New("Call Sub", "CL", False)
    End Sub
End Class
