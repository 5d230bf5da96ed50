'Declare Variable: VA NAME = value; inside a program the variable is the program's own (local)
Public Class frmLocalUserVar
    Inherits frmAssistantDialog

    Friend WithEvents txtName As New TextBox With {.Width = 120}
    Friend WithEvents txtValue As New TextBox With {.Width = 120, .Text = "0"}

    Public Sub New()
        MyBase.New("Declare Variable", False)
        AddRow("Name", Rule(txtName, AddressOf bNewName))
        AddRow("Value", Rule(txtValue, Function(s) IsNumeric(s)))
    End Sub

    Protected Overrides Function strLines() As String()
        Return {"VA " & strName(txtName) & " = " & txtValue.Text.Trim}
    End Function
End Class
