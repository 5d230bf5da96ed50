''' <summary>
''' Dialog, centred over the main form, that builds a print command from variable names picked in a
''' combo box. Picking an item, or pressing Enter in the combo, appends its text to a
''' comma-separated list. Set sends "Pr" plus that list through MakeLoad_Cmd and closes, but only
''' while iValid is 7, and otherwise shows a warning. bLoaded stops selection events raised while
''' Load fills the combo from adding entries.
''' </summary>
Public Class frmMAMPrint
    ''' <summary>
    ''' Bit flags; Load sets all three low bits (7), and Set accepts only exactly 7.
    ''' </summary>
    Dim iValid As Integer
    Dim iChanged As Integer
    Dim bLoaded As Boolean = False
    Private Sub frmMAMPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = frmDalleTix.Left + (frmDalleTix.Width - Me.Width) / 2
        Me.Top = frmDalleTix.Top + (frmDalleTix.Height - Me.Height) / 2
        FillVars(cboVariable, Doc_Win(iActiveDoc).Device)
        iValid = 7
        bLoaded = True
    End Sub
    Private Sub AddToPrint(ByVal strTxt As String)
        With txtPrint
            ' Separator only after the first entry: "A" then "B" yields "A, B".
            If .TextLength > 0 Then strTxt = ", " & strTxt
            .Text = .Text & strTxt
        End With
    End Sub
    Private Sub cboVariable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboVariable.SelectedIndexChanged
        If bLoaded Then
            AddToPrint(cboVariable.Text)
        End If
    End Sub
    Private Sub cboVariable_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboVariable.KeyUp
        If e.KeyCode = Keys.Enter Then
            iValid = iValid Or &H4
            txtPrint.ForeColor = System.Drawing.Color.Black
        Else
            iValid = iValid Or &H4
            txtPrint.ForeColor = System.Drawing.Color.Black
        End If
        If e.KeyCode = Keys.Enter Then AddToPrint(cboVariable.Text)
    End Sub
    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        Dim strCmd As String
        If iValid = 7 Then
            strCmd = "Pr"
            ' An empty list sends just "Pr".
            If txtPrint.Text <> "" Then strCmd = strCmd & " " & txtPrint.Text
            MakeLoad_Cmd(strCmd, "", True, False)
            Me.Dispose()
        Else
            MDMsgBox("One or more Values are Invalid!", MsgBoxStyle.Exclamation, "Global IO Settings", False, "")
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Dispose()
    End Sub
End Class
