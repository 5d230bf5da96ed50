''' <summary>
''' Hosts one editor document as a child window tied to the slot iDocCt in the shared Doc_Win and
''' CTLe arrays. Load takes the slot from iActiveDoc, restores the stored state and bounds, then
''' creates the editor control in CTLe. While the window is open, Resize keeps the editor filling
''' the client area and records normal-state bounds into Doc_Win. Focus and activation make this
''' slot the active document. On closing, the user is offered a save and is asked to stop a running
''' simulation of this document; FormClosed then stores the bounds or marks the slot closed.
''' </summary>
Public Class frmEdit
    Friend iDocCt As Integer
    Friend bLoading As Boolean = True

    Private Sub frmEdit_FormClosed(sender As Object, _
             e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Debug.Print("Closed : Pgm" & iDocCt.ToString)
        ' Bounds are stored only when the close was not a user close (Mono reports UserClosing for
        ' the children of a closing main form too, hence bDisposing); a user close marks the slot
        ' with State -1.
        If e.CloseReason <> CloseReason.UserClosing Or bDisposing Then
            If WindowState = FormWindowState.Normal Then
                Doc_Win(iDocCt).Width = Me.Width
                Doc_Win(iDocCt).Height = Me.Height
                Doc_Win(iDocCt).Left = Me.Left
                Doc_Win(iDocCt).Top = Me.Top
            End If
            ' The state is stored even when maximized or minimized, so the next Load can restore
            ' it while keeping the last normal bounds.
            Doc_Win(iDocCt).State = WindowState
        Else
            Doc_Win(iDocCt).State = -1
            Close_Window(1, iDocCt)
        End If

    End Sub

    Private Sub frmEdit_FormClosing(sender As Object, _
          e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Debug.Print("Closing : Pgm" & iDocCt.ToString)
        Dim eChoice As MsgBoxResult
        If Doc_Win(iDocCt).Changed = True Then
            ' OkCancel (1) plus AbortRetryIgnore (2) gives 3, the value of YesNoCancel, which is
            ' why the result is compared with vbYes and vbCancel.
            eChoice = MDMsgBox("Save Changes to " & Doc_Win(iDocCt).Name & "?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "Save Changes", False, "")
            If eChoice = vbYes Then
                ' Points the shared active index and ActiveWindow at this window before SaveFile
                ' is called.
                iActiveDoc = iDocCt : ActiveWindow = frmDalleTix.FindWindow(strFindName())
                frmDalleTix.SaveFile()
                Doc_Win(iDocCt).Changed = False
            ElseIf eChoice = vbCancel Then
                e.Cancel = True
            Else
                ' Any other answer discards the edits by clearing Changed, so the close goes ahead
                ' without saving.
                Doc_Win(iDocCt).Changed = False
            End If
        End If
        If e.Cancel = False Then
            If frmDalleTix.mnuSimulator.Checked = True Then
                If iSimActDoc = iDocCt Then
                    With CTLe(iDocCt)
                        ' The stop prompt appears only while the program runs, steps or is held.
                        ' An idle simulator is closed without asking.
                        If .bPgmRunning = True Or .bPgmStepping = True Or .bPgmHeld = True Then
                            eChoice = MDMsgBox("Simulator is active!" & vbCrLf & "Stop Simulation?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "Simulator Running", False, "")
                            If eChoice = vbYes Then
                                frmSimulator.Close()
                            ElseIf eChoice = vbCancel Then
                                e.Cancel = True
                            End If
                        Else
                            frmSimulator.Close()
                        End If
                    End With
                End If
            End If
        End If
    End Sub
    Private Sub frmEdit_GotFocus(sender As Object, e As EventArgs) _
        Handles Me.GotFocus, Me.SizeChanged, Me.Activated
        ' Also runs for the editor's GotFocus, which is attached in Load, and is skipped while
        ' forms are being disposed.
        If bDisposing = False Then
            iActiveDoc = iDocCt
            ActiveWindow = frmDalleTix.FindWindow(strFindName())
            ' Hides the assistant panels when they were set up for a device other than this
            ' document's.
            If AssistantTypes.DrvTyp <> Doc_Win(iDocCt).Device Then
                frmDalleTix.pnlPgmmgAssistant.Visible = False
                frmDalleTix.pnlConfigAssistant.Visible = False
                frmDalleTix.mnuAssistant.Checked = False
                frmDalleTix.CloseForms()
            End If
            If bLoaded Then
                frmDalleTix.Configure_Main_Menu(1)
            End If
        End If
    End Sub

    Private Sub frmEdit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The caller must set iActiveDoc to this window's slot before loading it.
        iDocCt = iActiveDoc
        Me.WindowState = Doc_Win(iDocCt).State

        Me.Top = Doc_Win(iDocCt).Top
        Me.Left = Doc_Win(iDocCt).Left
        Me.Size = New Size(Doc_Win(iDocCt).Width, Doc_Win(iDocCt).Height)

        CTLe(iDocCt) = New userctlEditor
        Me.Controls.Add(CTLe(iDocCt))
        AddHandler CTLe(iDocCt).rtbEditor.GotFocus, AddressOf frmEdit_GotFocus     'Mono raises no Activated when a click switches windows
        CTLe(iDocCt).Size = Me.ClientSize
        Me.Show()
        ' Cleared last, so Resize events raised by the assignments above neither touch an editor
        ' that does not exist yet nor rewrite Doc_Win.
        bLoading = False

    End Sub
    Private Sub frmEdit_Resize(sender As Object, e As System.EventArgs) _
        Handles MyBase.Resize
        If bLoading = False Then
            CTLe(iDocCt).Size = ClientSize
            ' Only normal-state bounds are kept, so maximizing does not overwrite the restore
            ' size.
            If WindowState = FormWindowState.Normal Then
                Doc_Win(iDocCt).Top = Me.Top
                Doc_Win(iDocCt).Left = Me.Left
                Doc_Win(iDocCt).Width = Me.Width
                Doc_Win(iDocCt).Height = Me.Height
            End If
        End If
    End Sub
    ''' <summary>
    ''' Drops the " *" suffix and what follows, e.g. "Pgm1 *" gives "Pgm1", and a full-path title's
    ''' folders: the window list holds the file name.
    ''' </summary>
    Friend Function strFindName() As String
        Dim strTemp As String = Me.Text
        ' InStr is 1-based and returns 0 when there is no marker, in which case the whole title is
        ' used.
        Dim iPos As Integer = InStr(1, Me.Text, " *")
        If iPos > 0 Then strTemp = Mid(Me.Text, 1, iPos - 1)
        Return IO.Path.GetFileName(strTemp)
    End Function

End Class
