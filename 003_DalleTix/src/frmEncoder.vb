''' <summary>
''' Edits a set of encoder settings in a dialog and turns the changed ones into commands. Load reads
''' the stored values into private fields and controls, and each control's change handler compares
''' against those fields to keep two bit masks: iValid (starts at 127, all bits set) drops a bit
''' while an input is unusable, and iChanges holds one bit per edited setting (1 enable, 2 dead
''' band, 4 stall factor, 8 stall mode, 16 PM, 32 label, 64 encoder lines). btnSet_Click reads both
''' masks and issues one MakeLoad_Cmd per selected setting. It then disposes the form.
''' </summary>
Public Class frmEncoder
    Private bEnableEnc As Boolean
    Private iEncDB As Int32
    Private iEncLines As Int32
    Private iStallFactor As Int32
    Private bStallMode As Boolean
    Private bEnablePM As Boolean
    Private iChanges As Int32 = 0
    Private iValid As Int32 = 127
    Private PgmUV As USER_VAR
    Private iDelta As Int32 = 30

    ''' <summary>
    ''' Each stored value goes into its field before the matching control is set, so any change
    ''' event raised by these assignments finds the control equal to the field and leaves its
    ''' iChanges bit clear and its colour black.
    ''' </summary>
    Private Sub frmEncoder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim EdBox As userctlEditor = CTLe(iActiveDoc)

        bEnableEnc = strRead_Var("ee")
        iEncDB = strRead_Var("db")
        ' When AssistantTypes.DrvTyp is not 4, iEncLines is fixed at 1000 and the encoder lines
        ' box is hidden further down, so its value never reaches a command.
        If AssistantTypes.DrvTyp = 4 Then
            iEncLines = strRead_Var("el")
        Else
            iEncLines = 1000
        End If
        iStallFactor = strRead_Var("sf")
        bStallMode = strRead_Var("sm")
        bEnablePM = strRead_Var("pm")

        ckbEncEnable.Checked = bEnableEnc
        nudEncDeadBand.Value = iEncDB
        txtEncLines.Text = iEncLines.ToString
        nudStallFactor.Value = iStallFactor
        If bStallMode = False Then
            rbtnNo.Checked = True
        End If
        ckbPM.Checked = bEnablePM

        ' The label and its comment can be edited only when bPgmming is true for the active
        ' document.
        If bPgmming(iActiveDoc) = True Then
            txtLabel.Enabled = True
            txtPgmComment.Enabled = True
        Else
            txtLabel.Enabled = False
            txtPgmComment.Enabled = False
        End If
        EdBox = Nothing

        ' Hiding the encoder lines row leaves a gap, so every control below it moves up by iDelta
        ' (30) and the form shrinks by the same amount; a control added below that row must be
        ' added to this list.
        If AssistantTypes.DrvTyp <> 4 Then
            Label8.Visible = False
            txtEncLines.Visible = False
            Label1.Top -= iDelta
            nudStallFactor.Top -= iDelta
            Label3.Top -= iDelta
            Label4.Top -= iDelta
            rbtnYes.Top -= iDelta
            rbtnNo.Top -= iDelta
            ckbPM.Top -= iDelta
            Label6.Top -= iDelta
            txtComment.Top -= iDelta
            ckbSetChangesOnly.Top -= iDelta
            btnSet.Top -= iDelta
            btnCancel.Top -= iDelta
            Me.Height -= iDelta
        End If
        Me.Show()
        ckbEncEnable.Focus()
    End Sub

    Private Sub txtLabel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLabel.GotFocus
        With txtLabel
            .SelectionStart = 0
            .SelectionLength = .Text.Length
        End With
    End Sub

    ''' <summary>
    ''' Setting Text here raises TextChanged again, so the name checked and saved in PgmUV ends up
    ''' uppercase once focus leaves the box.
    ''' </summary>
    Private Sub txtLabel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLabel.LostFocus
        txtLabel.Text = txtLabel.Text.ToUpper
    End Sub

    ''' <summary>
    ''' An empty box counts as valid but clears the label change bit, so no label command is sent. A
    ''' name that fails bTestLabel or that wFindLabel finds (Table &gt; 0) clears valid bit 1 and
    ''' blocks Set. Clearing uses (n Xor 127) And 127: for 32 that is 95, which removes only bit 32.
    ''' </summary>
    Private Sub txtLabel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLabel.TextChanged
        If txtLabel.Text.Length > 0 Then
            If bTestLabel(txtLabel.Text.ToUpper) = False Or wFindLabel(txtLabel.Text.ToUpper, True, DummyUV, ANSI_Win(iActiveCom).Device, iActiveDoc).Table > 0 Then    'User variable or label already used
                iValid = iValid And ((1 Xor 127) And 127)
                txtLabel.ForeColor = Color.Red
                iChanges = iChanges And ((32 Xor 127) And 127)
            Else
                ' A new label is saved as a user variable with an empty comment and value "0";
                ' btnSet_Click sends only its name.
                PgmUV.UV_Name = txtLabel.Text
                PgmUV.UV_Comment = ""
                PgmUV.UV_Value = "0"
                iValid = iValid Or 1
                txtLabel.ForeColor = Color.Blue
                iChanges = iChanges Or 32
            End If
        Else
            iValid = iValid Or 1
            iChanges = iChanges And ((32 Xor 127) And 127)
        End If
    End Sub

    Private Sub txtPgmComment_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPgmComment.GotFocus
        With txtPgmComment
            .SelectionStart = 0
            .SelectionLength = .Text.Length
        End With
    End Sub

    ''' <summary>
    ''' Each of these handlers compares against the value read at load rather than the previous
    ''' value, so an edit that is put back clears its bit again and the text turns black.
    ''' </summary>
    Private Sub ckbEncEnable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbEncEnable.CheckedChanged
        With ckbEncEnable
            If .Checked <> bEnableEnc Then
                iChanges = iChanges Or 1
                .ForeColor = Color.Blue
            Else
                iChanges = iChanges And ((1 Xor 127) And 127)
                .ForeColor = Color.Black
            End If
        End With
    End Sub

    Private Sub nudEncDeadBand_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudEncDeadBand.ValueChanged
        With nudEncDeadBand
            If .Value <> iEncDB Then
                iChanges = iChanges Or 2
                .ForeColor = Color.Blue
            Else
                iChanges = iChanges And ((2 Xor 127) And 127)
                .ForeColor = Color.Black
            End If
        End With
    End Sub

    Private Sub nudStallFactor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudStallFactor.ValueChanged
        With nudStallFactor
            If .Value <> iStallFactor Then
                iChanges = iChanges Or 4
                .ForeColor = Color.Blue
            Else
                iChanges = iChanges And ((4 Xor 127) And 127)
                .ForeColor = Color.Black
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only rbtnYes is watched; any change of stall mode from the pair of buttons toggles rbtnYes,
    ''' so this one bit covers both.
    ''' </summary>
    Private Sub rbtnYes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnYes.CheckedChanged
        With rbtnYes
            If .Checked <> bStallMode Then
                iChanges = iChanges Or 8
                .ForeColor = Color.Blue
            Else
                iChanges = iChanges And ((8 Xor 127) And 127)
                .ForeColor = Color.Black
            End If
        End With
    End Sub

    Private Sub ckbPM_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPM.CheckedChanged
        With ckbPM
            If .Checked <> bEnablePM Then
                iChanges = iChanges Or 16
                .ForeColor = Color.Blue
            Else
                iChanges = iChanges And ((16 Xor 127) And 127)
                .ForeColor = Color.Black
            End If
        End With
    End Sub

    ''' <summary>
    ''' A value is valid only if it is numeric and greater than zero. For example "0" or "abc"
    ''' clears valid bit 64 and the change bit, while "1200" against a stored 1000 sets both bits 64
    ''' and turns blue.
    ''' </summary>
    Private Sub txtEncLines_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEncLines.TextChanged
        With txtEncLines
            If IsNumeric(.Text) Then
                If CLng(.Text) > 0 Then
                    iValid = iValid Or 64
                    If iEncLines <> CInt(Val(.Text)) Then
                        .ForeColor = Color.Blue
                        iChanges = iChanges Or 64
                    Else
                        .ForeColor = Color.Black
                        iChanges = iChanges And ((64 Xor 127) And 127)
                    End If
                Else
                    iValid = iValid And ((64 Xor 127) And 127)
                    .ForeColor = Color.Red
                    iChanges = iChanges And ((64 Xor 127) And 127)
                End If
            Else
                iValid = iValid And ((64 Xor 127) And 127)
                .ForeColor = Color.Red
                iChanges = iChanges And ((64 Xor 127) And 127)
            End If
        End With
    End Sub

    Private Sub btnSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSet.Click
        ' With "changes only" unchecked, ForceSend makes every setting below be sent, whether it
        ' changed or not.
        Dim ForceSend As Boolean = Not (ckbSetChangesOnly.Checked)
        Dim sComment As String = txtComment.Text
        Dim iTemp As Int32

        ' If any valid bit is clear, nothing is sent and the form stays open.
        If iValid = 127 Then
            ' The label command goes first and carries its own comment from txtPgmComment.
            If iChanges And 32 Then     'Label changed
                MakeLoad_Cmd("Lb " & PgmUV.UV_Name, txtPgmComment.Text, True, False)
            End If
            If AssistantTypes.DrvTyp = 4 Then
                If (iChanges And 64) Or ForceSend Then
                    ' sComment is attached only to the first setting command sent and then
                    ' emptied, so later commands go without it. The order below (lines, enable,
                    ' dead band, stall factor, stall mode, PM) sets which command gets it.
                    MakeLoad_Cmd("El = " & txtEncLines.Text, sComment, True, False)
                    sComment = ""
                End If
            End If
            If (iChanges And 1) Or ForceSend Then   'Enable Changed
                ' Check boxes and the stall mode button are sent as 1 or 0.
                If ckbEncEnable.Checked Then
                    iTemp = 1
                Else
                    iTemp = 0
                End If
                MakeLoad_Cmd("Ee = " & iTemp.ToString, sComment, True, False)
                sComment = ""
            End If
            If (iChanges And 2) Or ForceSend Then   'Deadband Changed
                MakeLoad_Cmd("Db = " & nudEncDeadBand.Value.ToString, sComment, True, False)
                sComment = ""
            End If
            If (iChanges And 4) Or ForceSend Then   'Stall Factor Changed
                MakeLoad_Cmd("Sf = " & nudStallFactor.Value.ToString, sComment, True, False)
                sComment = ""
            End If
            If (iChanges And 8) Or ForceSend Then   'Stall Mode Changed
                If rbtnYes.Checked Then
                    iTemp = 1
                Else
                    iTemp = 0
                End If
                MakeLoad_Cmd("Sm = " & iTemp.ToString, sComment, True, False)
                sComment = ""
            End If
            If (iChanges And 16) Or ForceSend Then  'PM Enable Changed
                If ckbPM.Checked Then
                    iTemp = 1
                Else
                    iTemp = 0
                End If
                MakeLoad_Cmd("Pm = " & iTemp.ToString, sComment, True, False)
                sComment = ""
            End If
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Closes without sending anything, so any edits are lost.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Dispose()
    End Sub

End Class
