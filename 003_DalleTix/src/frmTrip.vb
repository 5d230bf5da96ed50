''' <summary>
''' A trip of the Program group: its drive variable set to the trip's value, where it has one, and to
''' the label the program branches to when the trip fires ("TI = 2, ONINPUT", "TC = ONCAPTURE"), as
''' the simulator takes it. It shows the program's current definition; a value out of the trip's range,
''' or a label that is not one of the program's, is refused.
''' </summary>
Public MustInherit Class frmTrip
    Inherits frmAssistantDialog

    Friend WithEvents txtValue As New TextBox With {.Width = 120}
    Friend WithEvents cboLabel As New ComboBox With {.Width = 120}
    Private ReadOnly strVar As String, bValue As Boolean, lMin, lMax As Long

    'A trip with no value (strCaption "") has its label in VAL, others in VAL2
    Protected Sub New(ByVal strTitle As String, ByVal strVar As String, ByVal strCaption As String, Optional ByVal lMin As Long = 0, Optional ByVal lMax As Long = 0)
        MyBase.New(strTitle, True)
        Me.strVar = strVar : Me.lMin = lMin : Me.lMax = lMax
        bValue = strCaption.Length > 0
        If bValue Then AddRow(strCaption, Rule(txtValue, AddressOf bInRange))
        AddRow("Trip to Label", Rule(cboLabel, AddressOf bLabel))
    End Sub

    'A whole value in the trip's range
    Private Function bInRange(ByVal strNum As String) As Boolean
        Return IsNumeric(strNum) AndAlso Val(strNum) = Int(Val(strNum)) AndAlso Val(strNum) >= lMin AndAlso Val(strNum) <= lMax
    End Function

    'The program's definition of the trip (a value out of range shows the lowest; label "0": none)
    Private Sub frmTrip_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FillNames(True, False, cboLabel)
        Dim Trip As MCode_VAR = CTLe(iActiveDoc).mcRead_MCodeVar(strVar)
        If bValue Then txtValue.Text = If(bInRange(Trip.VAL), Trip.VAL, lMin.ToString)
        cboLabel.Text = If(bValue, Trip.VAL2, Trip.VAL)
        If cboLabel.Text = "0" Then cboLabel.Text = ""
    End Sub

    Protected Overrides Function strLines() As String()
        Return {strVar & " = " & If(bValue, CLng(txtValue.Text) & ", ", "") & strName(cboLabel)}
    End Function
End Class
