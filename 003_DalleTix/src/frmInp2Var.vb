'Input to Variable: IV NAME, the program waits for a value typed at the terminal, into the variable
Public Class frmInp2Var
    Inherits frmAssistantDialog

    Friend WithEvents cboVariable As New ComboBox With {.Width = 120}

    Public Sub New()
        MyBase.New("Input to Variable", True)
        AddRow("Variable", Rule(cboVariable, Function(s) bVariable(s, True)))
    End Sub

    Private Sub frmInp2Var_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FillNames(False, True, cboVariable)
    End Sub

    Protected Overrides Function strLines() As String()
        Return {"IV " & strName(cboVariable)}
    End Function
End Class
