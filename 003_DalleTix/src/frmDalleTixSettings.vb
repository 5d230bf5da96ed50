''' <summary>
''' Preferences ▸ General: full-path window titles, the file history (remembered, how many listed),
''' the last directory, the power-up warning and (factory mode) hiding the toolbar, green panel and
''' status bar. OK stores them in the settings variables and sets bGeneralChanged; the caller
''' applies them to the open windows.
''' </summary>
Public Class frmDalleTixSettings
    Inherits Form

    Friend WithEvents ckbFullName As New CheckBox With {.Text = "Show the full path in window titles", .Bounds = New Rectangle(12, 12, 320, 21)}
    Friend WithEvents ckbRemHistory As New CheckBox With {.Text = "Remember the file history; files listed:", .Bounds = New Rectangle(12, 40, 250, 21)}
    ''' <summary>
    ''' Holds 1 to 16; the stored count is clamped into that range when shown, as a Value outside it
    ''' would throw.
    ''' </summary>
    Friend WithEvents nudMaxHistory As New NumericUpDown With {.Minimum = 1, .Maximum = 16, .Bounds = New Rectangle(266, 40, 50, 21)}
    Friend WithEvents ckbRemDirectory As New CheckBox With {.Text = "Start in the last directory:", .Bounds = New Rectangle(12, 68, 320, 21)}
    Friend WithEvents txtLastDirectory As New TextBox With {.Bounds = New Rectangle(30, 92, 286, 21)}
    Friend WithEvents ckbSUWarning As New CheckBox With {.Text = "Warn at start that programs labeled", .Bounds = New Rectangle(12, 122, 230, 21)}
    Friend WithEvents txtSULabel As New TextBox With {.Bounds = New Rectangle(246, 122, 70, 21)}
    Friend WithEvents ckbHideToolBar As New CheckBox With {.Text = "Hide the toolbar", .Bounds = New Rectangle(12, 174, 320, 21)}
    Friend WithEvents ckbHideGreenPnl As New CheckBox With {.Text = "Hide the green panel", .Bounds = New Rectangle(12, 198, 320, 21)}
    Friend WithEvents ckbHideStatusBar As New CheckBox With {.Text = "Hide the status bar", .Bounds = New Rectangle(12, 222, 320, 21)}
    ''' <summary>
    ''' OK has no DialogResult of its own, so its Click stores the settings before closing; Cancel
    ''' closes and stores nothing.
    ''' </summary>
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Bounds = New Rectangle(160, 256, 75, 25)}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(241, 256, 75, 25)}

    Public Sub New()
        Text = "General Settings"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(332, 294)
        ' The unnamed label finishes the sentence of the power-up warning box and the label typed
        ' beside it.
        Controls.AddRange(New Control() {ckbFullName, ckbRemHistory, nudMaxHistory, ckbRemDirectory, txtLastDirectory, ckbSUWarning, txtSULabel, _
                                         New Label With {.Text = "run on power up", .Bounds = New Rectangle(30, 146, 286, 21)}, _
                                         ckbHideToolBar, ckbHideGreenPnl, ckbHideStatusBar, btnOK, btnCancel})
        ' Enter runs OK's Click and Escape closes as Cancel.
        AcceptButton = btnOK : CancelButton = btnCancel
    End Sub

    'The dialog is reused (default instance), so each showing reads the current settings
    Private Sub frmDalleTixSettings_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' VisibleChanged also fires on hiding; only a showing reloads the controls.
        If Not Visible Then Exit Sub
        ' The integer settings count any non-zero value as on, and OK writes them back as 1 or 0.
        ckbFullName.Checked = iVALNOTRATerm_Full_Name <> 0
        ckbRemHistory.Checked = iVALNOTRATerm_Rem_FileHistory <> 0
        nudMaxHistory.Value = Math.Max(1, Math.Min(16, iVALNOTRATerm_Max_FileHistory))
        ckbRemDirectory.Checked = iRemDirectory <> 0
        txtLastDirectory.Text = strLastDirectory
        ckbSUWarning.Checked = bShow_SU_Warning
        txtSULabel.Text = strShow_SU_Warning_SU
        ckbHideToolBar.Checked = bHideToolBar
        ckbHideGreenPnl.Checked = bHideGreenPnl
        ckbHideStatusBar.Checked = bHideStatusBar
        'The bars can only be hidden in factory mode
        ckbHideToolBar.Enabled = bFactory : ckbHideGreenPnl.Enabled = bFactory : ckbHideStatusBar.Enabled = bFactory
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        iVALNOTRATerm_Full_Name = If(ckbFullName.Checked, 1, 0)
        iVALNOTRATerm_Rem_FileHistory = If(ckbRemHistory.Checked, 1, 0)
        ' NumericUpDown gives a Decimal; with no decimal places it holds a whole count.
        iVALNOTRATerm_Max_FileHistory = CInt(nudMaxHistory.Value)
        iRemDirectory = If(ckbRemDirectory.Checked, 1, 0)
        ' Directory and label are stored trimmed, so stray spaces typed around them are dropped.
        strLastDirectory = txtLastDirectory.Text.Trim
        bShow_SU_Warning = ckbSUWarning.Checked
        strShow_SU_Warning_SU = txtSULabel.Text.Trim
        ' The hide boxes are written even when disabled outside factory mode; then they still hold
        ' the values read at showing, so nothing changes.
        bHideToolBar = ckbHideToolBar.Checked
        bHideGreenPnl = ckbHideGreenPnl.Checked
        bHideStatusBar = ckbHideStatusBar.Checked
        ' Set on every OK, whether or not any value differs.
        bGeneralChanged = True
        ' The file history is refilled only after the new settings are stored, so it sees them.
        frmDalleTix.Fill_FileHistory()
        ' Setting DialogResult closes the modal dialog with OK.
        DialogResult = DialogResult.OK
    End Sub
End Class
