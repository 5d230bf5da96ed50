Imports System.IO

''' <summary>
''' Update Firmware, behind the frmUnlock gate (the transfer dialog's layout and way of running): UG puts the
''' drive of the active terminal in upgrade mode, then the firmware file strUpgd_File goes to it one S-record
''' line at a time, each answered with the prompt. OK when the whole file went through; No when the drive did
''' not answer or refused a record.
''' </summary>
Public Class frmUpgrade
    Inherits frmUpDnLoad

    Protected Overrides Sub Transfer()
        Me.Text = "Update Firmware"
        lblInfo.Text = "Sending " & Path.GetFileName(strUpgd_File) & " to " & ANSI_Win(iActiveCom).Window.Name
        Application.DoEvents()
        Dim strRecords As List(Of String) = File.ReadAllLines(strUpgd_File).Where(Function(s) s.Trim.Length > 0).ToList
        With NT(iActiveCom).CTLt
            If .strQuery("UG", 2000).EndsWith(">") AndAlso .iSend_Lines(strRecords, pbTransfer) = 0 Then
                Me.DialogResult = DialogResult.OK
            Else
                Me.DialogResult = DialogResult.No
            End If
        End With
    End Sub
End Class
