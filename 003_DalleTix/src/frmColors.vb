''' <summary>
''' Lets the user pick startup foreground and background colors on a sample text box and hands them
''' back through fields on frmDriveSettings. On load the sample takes the current FColor and BColor.
''' Ticking either check box opens a color dialog for that color. Accept copies the sample's colors
''' back and sets bAccept, while Cancel leaves those fields untouched.
''' </summary>
Public Class frmColors
    '
    '   frmColors
    '
    '   Supports the changing of default (startup) background and foreground colors
    '
    Private Sub frmColors_Load(ByVal sender As Object, _
                   ByVal e As System.EventArgs) _
                   Handles Me.Load


        txtSample.ForeColor = frmDriveSettings.FColor
        txtSample.BackColor = frmDriveSettings.BColor
        btnCancel.Focus()
        Me.Show()

    End Sub

    ''' <summary>
    ''' One handler serves both check boxes, and it also runs when the boxes are unchecked by code
    ''' at the end of this method.
    ''' </summary>
    Private Sub ckbColor_CheckedChanged(ByVal sender As System.Object, _
             ByVal e As System.EventArgs) Handles ckbFGnd.CheckedChanged, ckbBgnd.CheckedChanged

        Dim iResult As DialogResult

        With Me.txtSample
            If Me.ckbFGnd.Checked Then
                Me.cdlgColor.Color = .ForeColor

            ElseIf Me.ckbBgnd.Checked Then
                Me.cdlgColor.Color = .BackColor

            Else

                ' Reached when the code itself clears the boxes, so the dialog does not reopen.
                Exit Sub
            End If
            Me.cdlgColor.AnyColor = False
            Me.cdlgColor.SolidColorOnly = False
            Me.cdlgColor.AllowFullOpen = True

            ' The dialog's custom color slots are replaced with this fixed list of sixteen values
            ' every time it opens.
            Me.cdlgColor.CustomColors = {0, _
                                         128, _
                                         32768, _
                                         32896, _
                                         8388608, _
                                         8388736, _
                                         8421376, _
                                         12632256, _
                                         8421504, _
                                         200, _
                                         65280, _
                                         65535, _
                                         16711680, _
                                         16711935, _
                                         16776960, _
                                         16777215}

            iResult = Me.cdlgColor.ShowDialog(Me)    'Bring up the customary color dialog'
            If iResult = DialogResult.OK Then
                ' If the foreground box is checked, the foreground is set; otherwise the
                ' background is set.
                If Me.ckbFGnd.Checked Then
                    .ForeColor = Me.cdlgColor.Color

                Else
                    .BackColor = Me.cdlgColor.Color

                End If
            End If
            ' Clearing both boxes resets them for the next pick.
            Me.ckbFGnd.Checked = False
            Me.ckbBgnd.Checked = False
        End With

    End Sub


    Private Sub btnAccept_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles btnAccept.Click

        frmDriveSettings.bAccept = True
        frmDriveSettings.FColor = Me.txtSample.ForeColor
        frmDriveSettings.BColor = Me.txtSample.BackColor
        Me.Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnCancel.Click

        ' The colors chosen here are not written back, so frmDriveSettings keeps its earlier
        ' colors.
        Me.DialogResult = DialogResult.Cancel

        Me.Dispose()

    End Sub


End Class
