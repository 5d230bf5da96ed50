''' <summary>
''' Attention Out: the events that drive an output of type ATTNOUT, AO = mask (0-65535); boxes switch
''' the bits of the events the simulator shows (0 error, 12 drive disabled, 15 moving).
''' </summary>
Public Class frmAttenOut
    Inherits IODialog

    Friend WithEvents txtAO As New TextBox
    Private strAO As String = "0"
    ''' <summary>
    ''' Bit of each box, in the order the boxes are added.
    ''' </summary>
    Private ReadOnly iBits() As Integer = {0, 12, 15}

    Public Sub New()
        Text = "Attention Out"
        AddField("AO", txtAO, 80)
        For Each strEvent As String In {"Error", "Drive Disabled", "Moving"}
            ' Outputs.Count is still 0, 1, 2 before each AddOutput, so it indexes iBits in step;
            ' the third box gets 1 << 15 = 32768.
            Dim iBit As Integer = 1 << iBits(Outputs.Count)
            ' The function tests the box's bit in strAO, the mask read at load, not in the text
            ' being typed.
            AddOutput(strEvent & " (bit " & iBits(Outputs.Count) & ")", New IO_PORT With {.IO_Type = 16}, Function() (Val(strAO) And iBit) <> 0)
            AddHandler Outputs.Last.CheckedChanged, AddressOf Bit_Changed
        Next
    End Sub

    Private Sub frmAttenOut_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        strAO = strRead_Var("AO")
        txtAO.Text = strAO
    End Sub

    Private Function bAO_OK() As Boolean
        Return IsNumeric(txtAO.Text) AndAlso Val(txtAO.Text) = Int(Val(txtAO.Text)) AndAlso Val(txtAO.Text) >= 0 AndAlso Val(txtAO.Text) <= 65535
    End Function

    'The boxes follow the mask typed
    Private Sub txtAO_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtAO.TextChanged
        txtAO.ForeColor = If(Not bAO_OK(), Color.Red, If(Val(txtAO.Text) <> Val(strAO), Color.Blue, Color.Black))
        If Not bAO_OK() Then Exit Sub
        For i As Integer = 0 To 2
            ' Setting Checked fires Bit_Changed, but the box now matches the text, so no rewrite
            ' follows; 4097 checks bits 0 and 12 only.
            Outputs(i).Checked = (CInt(txtAO.Text) And (1 << iBits(i))) <> 0
            Outputs(i).Tag = (CInt(strAO) And (1 << iBits(i))) <> 0
            Outputs(i).ForeColor = If(Outputs(i).Checked <> Outputs(i).Tag, Color.Blue, Color.Black)
        Next
    End Sub

    'A box switches its bit of the mask
    Private Sub Bit_Changed(ByVal sender As Object, ByVal e As EventArgs)
        If Not bAO_OK() Then Exit Sub
        Dim i As Integer = Outputs.IndexOf(sender)
        ' Clears the box's bit, then sets it if checked: mask 1 with Moving checked gives 1 Or
        ' 32768 = 32769.
        Dim iAO As Integer = (CInt(txtAO.Text) And Not (1 << iBits(i))) Or If(Outputs(i).Checked, 1 << iBits(i), 0)
        If iAO <> CInt(txtAO.Text) Then txtAO.Text = iAO.ToString
    End Sub

    Protected Overrides Function bValid() As Boolean
        ' And evaluates both checks; an invalid mask must block Lines, whose CInt needs valid
        ' text.
        Return MyBase.bValid() And bAO_OK()
    End Function

    Protected Overrides Function Lines() As List(Of String())
        Lines = New List(Of String())
        If Val(txtAO.Text) <> Val(strAO) Or Not ckbSetChangesOnly.Checked Then Lines.Add({"AO = " & CInt(txtAO.Text), ""})
    End Function
End Class
