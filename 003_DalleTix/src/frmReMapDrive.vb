''' <summary>
''' View ▸ Encoder Remap Utility (drive types 1-3): maps the encoder channels on the drive of the active terminal
''' (EMAP: 0 as wired, 1 channels A and B swapped, so that the count runs the other way) and shows the mapping the
''' drive then reports.
''' </summary>
Public Class frmReMapDrive
    Inherits Form
    Friend cboMap As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Bounds = New Rectangle(12, 12, 276, 21)}
    Friend WithEvents btnRemap As New Button With {.Text = "Remap", .Bounds = New Rectangle(132, 72, 75, 23)}
    Friend btnClose As New Button With {.Text = "Close", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(213, 72, 75, 23)}
    Friend lblDrive As New Label With {.Bounds = New Rectangle(12, 44, 276, 18)}

    Public Sub New()
        Text = "Encoder Remap Utility"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 107)
        cboMap.Items.AddRange({"Channels A, B as wired", "Channels A, B swapped"})
        Controls.AddRange(New Control() {cboMap, lblDrive, btnRemap, btnClose})
        CancelButton = btnClose
    End Sub

    'Each time the dialog shows, the mapping the drive holds
    Private Sub frmReMapDrive_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Visible Then Show_Map()
    End Sub

    Private Sub Show_Map()
        Dim strMap As String = strDrive_Answer("PR EMAP")
        btnRemap.Enabled = strMap IsNot Nothing
        If strMap Is Nothing Then
            lblDrive.Text = "No answer from the drive"
        Else
            cboMap.SelectedIndex = Val(strMap)
            lblDrive.Text = "The drive reports: " & cboMap.Text
        End If
    End Sub

    Private Sub btnRemap_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemap.Click
        strDrive_Answer("EMAP=" & cboMap.SelectedIndex)
        Show_Map()
    End Sub
End Class
