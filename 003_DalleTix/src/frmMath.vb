'Set Variable: NAME = value, or NAME = value op value with one of the drive's math operators
Public Class frmMath
    Inherits frmAssistantDialog

    Friend WithEvents cboVariable As New ComboBox With {.Width = 120}
    Friend WithEvents cboOperand1 As New ComboBox With {.Width = 80}
    Friend WithEvents cboOperator As New ComboBox With {.Width = 45, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents cboOperand2 As New ComboBox With {.Width = 75}

    Public Sub New()
        MyBase.New("Set Variable", True)
        ' The empty first entry means no operator: strLines then writes only the first operand,
        ' and the second operand's rule accepts anything, since it needs checking only once an
        ' operator is chosen.
        cboOperator.Items.AddRange({"", "+", "-", "*", "/", "%", "&", "|", "^", "!"})
        cboOperator.SelectedIndex = 0
        AddRow("Variable", Rule(cboVariable, Function(s) bVariable(s, True)))
        'The second value only with an operator
        AddRow("=", Rule(cboOperand1, AddressOf bOperand), cboOperator, Rule(cboOperand2, Function(s) cboOperator.Text = "" OrElse bOperand(s)))
    End Sub

    Private Sub frmMath_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FillNames(False, True, cboVariable)
        FillNames(False, False, cboOperand1, cboOperand2)
    End Sub

    Protected Overrides Function strLines() As String()
        ' The second operand is added only with an operator, each side spaced, e.g. operator "*"
        ' gives "<variable> = <operand1> * <operand2>"; with the empty operator a typed second
        ' operand is dropped and the line is "<variable> = <operand1>".
        Return {strName(cboVariable) & " = " & strName(cboOperand1) & If(cboOperator.Text = "", "", " " & cboOperator.Text & " " & strName(cboOperand2))}
    End Function
End Class
