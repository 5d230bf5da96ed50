''' <summary>
''' View > Find Comm Settings: looks for the drive of the active terminal on the serial ports COM1 to COM16 at
''' each baud rate the drives use, asking for its version (PR VR). The first port and rate that answer become
''' the terminal's settings; with no answer the terminal keeps its own.
''' </summary>
Public Class frmFindCommSetting
    Inherits Form
    Friend lstResults As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
    Friend WithEvents btnClose As New Button With {.Text = "Close", .Dock = DockStyle.Bottom, .Height = 23, .Enabled = False}
    Private ReadOnly strBauds() As String = {"9600", "19200", "38400", "115200", "4800"}

    Public Sub New()
        Me.Text = "Find Comm Settings"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 220)
        Me.Padding = New Padding(8)
        Me.Controls.Add(lstResults)
        Me.Controls.Add(btnClose)
    End Sub

    Private Sub frmFindCommSetting_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Dim i As Integer = iActiveCom
        With ANSI_Win(i)
            Dim iPort As Integer = .Port, strSettings As String = .Settings, bTCP As Boolean = .TCPIPEnabled
            .TCPIPEnabled = False
            For iP As Integer = 1 To 16
                .Port = iP
                For Each strBaud As String In strBauds
                    .Settings = strBaud & ",N,8,1"
                    If Not NT(i).CTLt.Connect_Comm(True) Then Exit For
                    lstResults.Items.Add("COM" & .Port & " at " & strBaud & " baud")
                    lstResults.SelectedIndex = lstResults.Items.Count - 1
                    Dim strVer As String = NT(i).CTLt.strQuery("PR VR", 300)
                    If strVer.EndsWith(">") Then
                        lstResults.Items.Add("Drive found, version " & Mid(strVer, InStr(strVer, vbLf) + 1).Split(vbCr)(0))
                        btnClose.Enabled = True
                        Exit Sub
                    End If
                Next
            Next
            .Port = iPort : .Settings = strSettings : .TCPIPEnabled = bTCP
            NT(i).CTLt.Connect_Comm(True)
            lstResults.Items.Add("No drive found; the settings stay as they were")
        End With
        btnClose.Enabled = True
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        frmDalleTix.mnuFindComm.Checked = False
        Me.Close()
    End Sub

    'Closed, it is disposed, so the next one starts afresh (on Mono a Dispose while shown leaves the main window disabled)
    Private Sub frmFindCommSetting_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
End Class
