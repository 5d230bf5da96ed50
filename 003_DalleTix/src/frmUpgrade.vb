Imports System.IO

''' <summary>
''' Update Firmware, behind the frmUnlock gate: UG puts the drive of the active terminal in upgrade mode, then
''' the firmware file strUpgd_File goes to it one S-record line at a time, each answered with the prompt.
''' OK when the whole file went through; No when the drive did not answer or refused a record.
''' </summary>
Public Class frmUpgrade
    Inherits Form
    Friend lblInfo As New Label With {.Dock = DockStyle.Top, .Height = 24}
    Friend pbUpgrade As New ProgressBar With {.Dock = DockStyle.Top}

    Public Sub New()
        Me.Text = "Update Firmware"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 60)
        Me.Padding = New Padding(8)
        Me.Controls.Add(pbUpgrade)
        Me.Controls.Add(lblInfo)
    End Sub

    'The upgrade runs once the dialog's message loop runs (Mono shows the form before it)
    Private Sub frmUpgrade_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Me.BeginInvoke(New MethodInvoker(AddressOf Upgrade))
    End Sub

    Private Sub Upgrade()
        lblInfo.Text = "Sending " & Path.GetFileName(strUpgd_File) & " to " & ANSI_Win(iActiveCom).Window.Name
        Application.DoEvents()
        Dim strRecords As List(Of String) = File.ReadAllLines(strUpgd_File).Where(Function(s) s.Trim.Length > 0).ToList
        With NT(iActiveCom).CTLt
            If .strQuery("UG", 2000).EndsWith(">") AndAlso .iSend_Lines(strRecords, pbUpgrade) = 0 Then
                Me.DialogResult = DialogResult.OK
            Else
                Me.DialogResult = DialogResult.No
            End If
        End With
    End Sub

    'Closed, it is disposed, so the next one starts afresh (on Mono a Dispose while shown leaves the main window disabled)
    Private Sub frmUpgrade_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
End Class
