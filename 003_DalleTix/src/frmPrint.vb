'Print: PR with the items added in turn, text in quotes and variables, comma-separated as frmMAMPrint does
Public Class frmPrint
    Inherits frmAssistantDialog

    Friend WithEvents txtText As New TextBox With {.Width = 150}
    Friend WithEvents btnAddText As New Button With {.Text = "Add", .Size = New Size(58, 23)}
    Friend WithEvents cboVariable As New ComboBox With {.Width = 150}
    Friend WithEvents btnAddVar As New Button With {.Text = "Add", .Size = New Size(58, 23)}
    ''' <summary>
    ''' The Add buttons build this box, but it stays editable, and strLines takes its trimmed text
    ''' as it stands.
    ''' </summary>
    Friend WithEvents txtPrint As New TextBox With {.Width = 214}

    Public Sub New()
        MyBase.New("Print", True)
        AddRow("Text", txtText, btnAddText)
        ' An empty variable passes its rule, so the dialog can be set with text items only; Add
        ' then appends nothing.
        AddRow("Variable", Rule(cboVariable, Function(s) s.Length = 0 OrElse bVariable(s, False)), btnAddVar)
        AddRow("Print", txtPrint)
    End Sub

    Private Sub frmPrint_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FillNames(False, False, cboVariable)
    End Sub

    ''' <summary>
    ''' The separator goes only before the second and later items, so adding text Hi then variable V
    ''' gives "Hi", V.
    ''' </summary>
    Private Sub AddToPrint(ByVal strItem As String)
        If txtPrint.TextLength > 0 Then strItem = ", " & strItem
        txtPrint.AppendText(strItem)
    End Sub

    'A quote in the text is doubled, as the drive prints one for two
    Private Sub btnAddText_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddText.Click
        ' Example: He said "no" is added as "He said ""no""", and the text box is cleared even
        ' when nothing was added.
        If txtText.TextLength > 0 Then AddToPrint(Chr(34) & txtText.Text.Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34))
        txtText.Text = ""
    End Sub

    Private Sub btnAddVar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddVar.Click
        ' A name the Variable rule refuses stays in the box with a message; an accepted one is
        ' appended and the box cleared.
        If Not bCheck(cboVariable) Then
            MDMsgBox("One or more Values are Invalid!", MsgBoxStyle.Exclamation, Text, False, "")
        ElseIf cboVariable.Text.Trim.Length > 0 Then
            AddToPrint(strName(cboVariable))
            cboVariable.Text = ""
        End If
    End Sub

    Protected Overrides Function strLines() As String()
        ' With no items a bare PR is still written, otherwise one space and the list follow.
        Return {"PR" & If(txtPrint.Text.Trim.Length > 0, " " & txtPrint.Text.Trim, "")}
    End Function
End Class
