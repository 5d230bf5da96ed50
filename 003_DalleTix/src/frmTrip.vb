''' <summary>
''' A trip of the Program group: its drive variable set to the trip's value, where it has one, and to
''' the label the program branches to when the trip fires ("TI = 2, ONINPUT", "TC = ONCAPTURE"), as
''' the simulator takes it. It shows the program's current definition; a value out of the trip's range,
''' or a label that is not one of the program's, is refused.
''' </summary>
Public MustInherit Class frmTrip
    Inherits frmAssistantDialog

    Friend WithEvents txtValue As New TextBox
    Friend WithEvents cboLabel As New ComboBox
    Private ReadOnly strVar As String
    Private ReadOnly bValue As Boolean
    Private ReadOnly lMin, lMax As Long
    'The value and label of the definition at load
    Private strValue, strTripLabel As String

    'A trip with no value (strCaption "") has its label in VAL, others in VAL2
    Protected Sub New(ByVal strTitle As String, ByVal strVar As String, ByVal strCaption As String, Optional ByVal lMin As Long = 0, Optional ByVal lMax As Long = 0)
        MyBase.New(strTitle)
        Me.strVar = strVar : Me.lMin = lMin : Me.lMax = lMax
        bValue = strCaption.Length > 0
        If bValue Then AddRow(strCaption, txtValue)
        AddRow("Trip to Label", cboLabel)
    End Sub

    Protected Overrides Sub ShowValues()
        Dim Trip As MCode_VAR
        With CTLe(iActiveDoc)
            For i As Integer = 1 To .iProgUV_Ct : cboLabel.Items.Add(.ProgUV(i).UV_Name) : Next
            Trip = .mcRead_MCodeVar(strVar)
        End With
        If bValue Then strValue = If(bInRange(Trip.VAL), Trip.VAL, lMin.ToString) : txtValue.Text = strValue
        strTripLabel = If(bValue, Trip.VAL2, Trip.VAL)
        If strTripLabel = "0" Then strTripLabel = ""      'no trip defined
        cboLabel.Text = strTripLabel
        bShowStates()
    End Sub

    Private Function bInRange(ByVal strNum As String) As Boolean
        Return IsNumeric(strNum) AndAlso Val(strNum) = Int(Val(strNum)) AndAlso Val(strNum) >= lMin AndAlso Val(strNum) <= lMax
    End Function

    'A whole value in the trip's range; a label of the program
    Protected Overrides Function bShowStates() As Boolean
        Return MyBase.bShowStates() And (Not bValue OrElse ShowState(txtValue, bInRange(txtValue.Text.Trim), txtValue.Text.Trim <> strValue)) And _
               ShowState(cboLabel, wFindLabel(cboLabel.Text.Trim, True, DummyUV, AssistantTypes.DrvTyp, iActiveDoc).Table = 3, _
                         String.Compare(cboLabel.Text.Trim, strTripLabel, True) <> 0)
    End Function

    Private Sub Field_Changed() Handles txtValue.TextChanged, cboLabel.TextChanged
        bShowStates()
    End Sub

    Protected Overrides Function strCommand() As String
        Return strVar & " = " & If(bValue, CLng(txtValue.Text) & ", ", "") & cboLabel.Text.Trim.ToUpper
    End Function
End Class
