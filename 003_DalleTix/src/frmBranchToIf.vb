'Branch If: BR to a label of the program when a condition holds
Public Class frmBranchToIf
    Inherits frmBranchCall
    Public Sub New()
        MyBase.New("Branch If", "BR", True)
    End Sub
End Class
