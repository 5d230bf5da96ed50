''' <summary>
''' View ▸ Drive Settings (factory): the drive settings of the active terminal (ANSI_Win; with no terminal open,
''' those new terminals start with), shown in the colours chosen in frmColors, which reads FColor and BColor and
''' sets them with bAccept when they are accepted.
''' </summary>
Public Class frmDriveSettings
    Inherits Form
    Friend FColor As Color = Color.Black, BColor As Color = Color.White
    Friend bAccept As Boolean
    Friend lblSettings As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(6), .Font = New Font("Courier New", 10)}
    Friend WithEvents btnColors As New Button With {.Text = "Colors...", .Dock = DockStyle.Bottom, .Height = 23}

    Public Sub New()
        Text = "Drive Settings"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(320, 130)
        Controls.AddRange(New Control() {lblSettings, btnColors})
    End Sub

    Private Sub frmDriveSettings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Left = frmDalleTix.Left + (frmDalleTix.Width - Me.Width) / 2
        Me.Top = frmDalleTix.Top + (frmDalleTix.Height - Me.Height) / 2
        With ANSI_Win(iActiveCom)
            lblSettings.Text = If(iActiveCom = 0, "New terminals", "Terminal: " & .Window.Name) & vbCrLf & _
                "Device:   " & {"", "LMDxM", "LMDAM", "LMDxP", "LMMxM", "MAI", "MDI", "MAMs", "LYNX/uLynx"}(.Device) & vbCrLf & _
                If(.TCPIPEnabled, "Ethernet: " & .IPAddress & ":503 from " & .NICIPAddress, "Serial:   COM" & .Port & " " & .Settings) & vbCrLf & _
                "Connected: " & If(.Connected, "yes", "no")
        End With
        lblSettings.ForeColor = FColor
        lblSettings.BackColor = BColor
    End Sub

    'The colours change only when frmColors accepts them
    Private Sub btnColors_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnColors.Click
        bAccept = False
        My.Forms.frmColors.ShowDialog(Me)
        'frmColors disposes itself, which leaves the windows disabled on Mono
        For Each frmOpen As Form In Application.OpenForms : frmOpen.Enabled = True : Next
        If bAccept Then
            lblSettings.ForeColor = FColor
            lblSettings.BackColor = BColor
        End If
    End Sub

    Private Sub frmDriveSettings_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        frmDalleTix.mnuDriveSettings.Checked = False
    End Sub
End Class
