Public Class frmMDMsgBox
    Private MBR As DialogResult  'Return value of the form

    ' ***************************************
    ' ***   Form level dispose/destroy    ***
    ' ***************************************
    Private Sub frmMDMsgBox_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Me.DialogResult = MBR
    End Sub

    ' ***********************************
    ' ***   Form level Load function  ***
    ' ***********************************
    Private Sub frmMDMsgBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Text must be set first: lblMsg is AutoSize, so its Width only reflects the message after
        ' this line, and the width calculation below depends on it.
        lblMsg.Text = strMessage
        Dim LongestNeededLine As Integer
        LongestNeededLine = lblMsg.Left + lblMsg.Width + 15  ' 15 = 2x just margins + buttons visible when needed are outside this
        ' Example: lblMsg.Left 51 and a 300 pixel wide message give 366, so the form grows to 366.
        ' A 100 pixel message gives 166, so the form stays at 264.
        If LongestNeededLine < 264 Then ' The buttons minimum width
            Me.Width = 264
        Else
            Me.Width = LongestNeededLine
        End If
        ' The division yields a Double that is rounded into Left. Example: (264 - 69) / 2 = 97.5
        ' rounds to 98, which puts Yes at 18 and Cancel at 178.
        btnOK.Left = (Me.Width - btnOK.Width) / 2
        btnYes.Left = btnOK.Left - 80
        btnCancel.Left = btnOK.Left + 80
        Me.Text = strTitle
        MBR = DialogResult.None        'Set the form result to nothing if window is closed by the OS (Alt+F4 or the close button)
        Me.DialogResult = MBR
        ' Styles 2 and 5 change nothing, so they keep the designer state: a single visible "OK"
        ' button with Yes and Cancel hidden.
        Select Case (iMsgBoxStyle) And &HF      ' Only need to look at the lower order nibble (The buttons)
            Case 0      '   Default - VB Default is the first button, for a one button dialog that is Yes/OK
                btnYes.Visible = False           ' First
                btnCancel.Visible = False        ' Last
                btnOK.Text = "Ok"                ' Middle
                btnOK.Visible = True
                btnOK.Focus()
            Case 1      '   Ok, Cancel
                btnYes.Visible = False           ' First
                btnOK.Text = "Ok"                ' Middle
                btnOK.Visible = True
                btnCancel.Text = "Cancel"        ' Last
                btnCancel.Visible = True
                btnCancel.Focus()
            Case 2      '   Abort, Retry, Ignore
            Case 3      '   Yes, No, Cancel
                btnYes.Visible = True            ' First
                btnOK.Text = "No"                ' Middle
                btnOK.Visible = True
                btnCancel.Text = "Cancel"        ' Last
                btnCancel.Visible = True
                btnCancel.Focus()
            Case 4      '   Yes, No
                btnCancel.Visible = False        ' Last
                btnOK.Text = "No"                ' Middle
                btnOK.Visible = True
                btnYes.Visible = True            ' First
                btnYes.Focus()
            Case 5      '   Retry, Cancel
        End Select

        ' Masked values 16, 32, 48 and 64 match the image list key order 0 to 3. Any other value
        ' leaves no icon.
        Select Case (iMsgBoxStyle) And &H70      ' Only the icon type, ignore the rest of the nibbles
            Case MsgBoxStyle.Critical                        'Error show a big red X
                lblImage.ImageIndex = 0
            Case MsgBoxStyle.Question                        'Question big blue semicircle and Q
                lblImage.ImageIndex = 1
            Case MsgBoxStyle.Exclamation                     'Warning Show the big yellow triangle with the "!"
                lblImage.ImageIndex = 2
            Case MsgBoxStyle.Information                     'Information show the big blue "i"
                lblImage.ImageIndex = 3
        End Select

        If bCheckBox Then
            ' The taller height leaves room for the checkbox placed at y=104.
            Me.Height = 155
            ckbCheckBox.Text = strCkbMsg
            ckbCheckBox.Visible = True
        Else
            Me.Height = 123
            ckbCheckBox.Visible = False
            ckbCheckBox.Text = ""
        End If
    End Sub

    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        Select Case (iMsgBoxStyle) And &HF      ' Only need to look at the lower order nibble
            Case 0, 1, 2        '   OK, Cancel, Abort, Retry, Ignore

            Case 3, 4       ' Yes, No, Cancel
                MBR = System.Windows.Forms.DialogResult.Yes

            Case 5      '   Retry, Cancel

        End Select
        Me.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Select Case (iMsgBoxStyle) And &HF      ' Only need to look at the lower order nibble
            Case 0      '   Only OK button
                ' OK returns Yes instead of OK when the ignore box is ticked.
                If ckbCheckBox.Visible And ckbCheckBox.Checked Then
                    MBR = DialogResult.Yes
                Else
                    MBR = DialogResult.OK
                End If
            Case 1      ' Show Ok & Cancel
                If ckbCheckBox.Visible And ckbCheckBox.Checked Then
                    MBR = DialogResult.Yes
                Else
                    MBR = DialogResult.OK
                End If
            ' MBR is not set here, so the result is what the checkbox handler last stored, either
            ' Yes or None.
            Case 2       ' Abort Retry Ignore
            Case 3, 4       ' Yes, No, Cancel
                MBR = System.Windows.Forms.DialogResult.No
            Case 5      '   Retry, Cancel
        End Select
        Me.Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Select Case (iMsgBoxStyle) And &HF      ' Only need to look at the lower order nibble
            Case 0      '   Only OK button

            Case 1      '   Ok/Cancel
                MBR = System.Windows.Forms.DialogResult.Cancel
            Case 2      '   Abort, Retry, Ignore

            Case 3      '   Yes, No, Cancel
                MBR = System.Windows.Forms.DialogResult.Cancel
            Case 4      ' Yes, No
            Case 5      '   Retry, Cancel

        End Select
        Me.Dispose()
    End Sub

    Private Sub ckbCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbCheckBox.CheckedChanged
        If ckbCheckBox.Checked Then
            MBR = DialogResult.Yes
        Else
            MBR = DialogResult.None
        End If
    End Sub
End Class
