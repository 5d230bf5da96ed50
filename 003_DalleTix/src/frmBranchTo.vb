'Branch To: BR to a label of the program
Public Class frmBranchTo
    Inherits frmBranchCall
    Public Sub New()
        MyBase.New("Branch To", "BR", False)
    End Sub
End Class
