''' <summary>
''' View ▸ Motor PWM Settings (drive type 4): the motor's PWM frequency (PWMF, kHz) and highest duty cycle (PWMD, %),
''' read from the drive of the active terminal and set on it. When the drive does not answer, Load sets
''' bPWM_BadComm and frmDalleTix disposes the form; while it is open mnuMotorPWMSettings is checked.
''' </summary>
Public Class frmPWM_Settings
    Inherits Form
    Friend nudFreq As New NumericUpDown With {.Minimum = 1, .Maximum = 100, .Bounds = New Rectangle(150, 12, 70, 21)}
    Friend nudDuty As New NumericUpDown With {.Minimum = 1, .Maximum = 100, .Bounds = New Rectangle(150, 42, 70, 21)}
    Friend WithEvents btnSet As New Button With {.Text = "Set", .Bounds = New Rectangle(150, 74, 70, 23)}
    Friend lblStatus As New Label With {.Bounds = New Rectangle(12, 106, 210, 18)}

    Public Sub New()
        Text = "Motor PWM Settings"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(234, 130)
        Controls.AddRange(New Control() {New Label With {.Text = "PWM Frequency (kHz)", .Bounds = New Rectangle(12, 15, 135, 18)}, nudFreq, _
                                         New Label With {.Text = "Max. Duty Cycle (%)", .Bounds = New Rectangle(12, 45, 135, 18)}, nudDuty, btnSet, lblStatus})
    End Sub

    Private Sub frmPWM_Settings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Left = frmDalleTix.Left + (frmDalleTix.Width - Me.Width) / 2
        Me.Top = frmDalleTix.Top + (frmDalleTix.Height - Me.Height) / 2
        If Not Read_PWM() Then
            bPWM_BadComm = True
            MDMsgBox("No answer from the drive", MsgBoxStyle.Exclamation, "Motor PWM Settings", False, "")
            Exit Sub
        End If
        frmDalleTix.mnuMotorPWMSettings.Checked = True
    End Sub

    'Shows the values the drive holds; False when it does not answer
    Private Function Read_PWM() As Boolean
        Dim strFreq As String = strDrive_Answer("PR PWMF")
        Dim strDuty As String = If(strFreq Is Nothing, Nothing, strDrive_Answer("PR PWMD"))
        If strDuty Is Nothing Then Return False
        nudFreq.Value = Val(strFreq)
        nudDuty.Value = Val(strDuty)
        Return True
    End Function

    'Sets both values, then shows what the drive reports
    Private Sub btnSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSet.Click
        Dim bSet As Boolean = strDrive_Answer("PWMF=" & nudFreq.Value) IsNot Nothing And strDrive_Answer("PWMD=" & nudDuty.Value) IsNot Nothing
        lblStatus.Text = If(bSet And Read_PWM(), "Set", "The drive did not take the values")
    End Sub

    Private Sub frmPWM_Settings_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        frmDalleTix.mnuMotorPWMSettings.Checked = False
    End Sub
End Class
