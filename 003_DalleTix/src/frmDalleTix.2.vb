' Runs the main window's life cycle and keeps its shared window tables in step. Load reads the
' command line and settings, sets captions and menus, shows the form, enables helper tools it
' finds on disk and then puts focus back on an editor or terminal. Move and Resize copy the window
' bounds into globals, and FormClosed writes them out through WriteSetupInfo. Setup_Preferences
' fills the 1-based Windows list from the document and terminal counts. ApplyNewCommSettings and
' ApplyNewDocSettings walk that list, where each entry's Pointer indexes the editor or terminal
' arrays.
Imports System.IO

Partial Public Class frmDalleTix
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Removing any child control clears the window list and rebuilds it from what remains.
    ''' </summary>
    Private Sub frmDalleTix_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlRemoved
        ClearWindowList()
        FillWindowList()
    End Sub

    Private Sub frmDalleTix_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
    End Sub

    Private Sub frmDalleTix_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Bounds are copied only in the Normal state, so a maximized or minimized size is not
        ' saved. In other states WriteSetupInfo saves the values last recorded by Move and Resize.
        If Me.WindowState = FormWindowState.Normal Then
            lVALNOTRATerm_Left = Me.Left
            lVALNOTRATerm_Top = Me.Top
            lVALNOTRATerm_Width = Me.Width
            lVALNOTRATerm_Height = Me.Height
        End If
        WriteSetupInfo()
    End Sub

    Private Sub frmDalleTix_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' bDisposing is raised before any prompt and lowered again on each path that cancels the
        ' close.
        bDisposing = True
        ' If the close was already cancelled, no documents are checked and no prompt is shown.
        If Not e.Cancel = True Then
            Dim unsavedChanges As Integer = 0
            ' Doc_Win is 1-based. With zero documents the count stays 0 and the form closes
            ' without asking.
            For IDX As Integer = 1 To iDoc_Ct
                If Doc_Win(IDX).Changed Then
                    unsavedChanges += 1
                End If
            Next

            If unsavedChanges > 0 Then
                Dim rtn As MsgBoxResult = MDMsgBox("There are unsaved changes to Programs." & vbNewLine & _
                                                   "Do you want to save them now?", _
                                                   MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, "Programs Modified", False, "")
                ' Cancel stops the close. Yes saves each document. No falls through, and the form
                ' closes without saving.
                If rtn = MsgBoxResult.Cancel Then
                    e.Cancel = True
                    bDisposing = False
                    Exit Sub
                ElseIf rtn = MsgBoxResult.Yes Then
                    ' QuerySaveEdit is called for every document, changed or not. iActiveDoc
                    ' points at each one in turn and is left on the last.
                    For IDX As Integer = 1 To iDoc_Ct
                        iActiveDoc = IDX
                        QuerySaveEdit(IDX, Doc_Win(IDX).Name)
                    Next
                End If
                e.Cancel = False
            End If
        Else
            bDisposing = False
        End If
        ' Pending window messages are processed before the close goes on.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub frmDalleTix_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.UseWaitCursor = True

            ' Near-zero opacity keeps the form close to invisible while the command line and
            ' settings are applied. It returns to 1 after Load_Settings.
            Me.Opacity = 0.01

            Call GetCommandLineSettings()

            If bStandAlone Then
                Me.Text = "VALNOTRA Terminal"
                Me.mnuAbout.Text = "VALNOTRA Terminal"
            Else
                Me.Text = "Motion Control Interface"
                Me.mnuAbout.Text = "Motion Control Interface"
            End If

            ' bLoaded stays false until setup ends, so Move and Resize do not record the bounds
            ' the form passes through while loading.
            bLoaded = False

            If bFactory Then
                Me.tssRamViewer.Visible = True
                Me.mnuRamViewer.Visible = True
                Me.mnuDriveSettings.Visible = True
            Else
                Me.tssRamViewer.Visible = False
                Me.mnuRamViewer.Visible = False
                Me.mnuDriveSettings.Visible = False
            End If

            Load_Settings()

            ' The last directory replaces the user directory only when the remember option is
            ' nonzero and a directory was recorded.
            If iRemDirectory <> 0 And strLastDirectory.Length > 0 Then strUser_Dir = strLastDirectory

            Me.Opacity = 1

            If bShow_SU_Warning Then
                ' The flag is cleared before the message, so the warning appears only once per
                ' flagged load.
                bShow_SU_Warning = False
                MDMsgBox("WARNING! Be aware that Programs" & vbNewLine & _
                         "labeled """ & strShow_SU_Warning_SU & """ will execute on Power Up.", _
                          MsgBoxStyle.Critical, "WARNING!", False, "")
                bSU_Warning = True
            End If

            ' Toolbar, green panel and status bar visibility change only in factory mode.
            ' Otherwise they keep their designer state.
            If bFactory Then
                tsMDrivePgmmr.Visible = Not bHideToolBar
                tsGreenBar.Visible = Not bHideGreenPnl
                ssMDriveProgrammer.Visible = Not bHideStatusBar
            End If

            Me.mnuSimulator.Visible = True

            Me.Show()

            Dim IDX As Integer

            If Not bStandAlone Then
                ' Helper tools are looked for in folders under the parent of the application
                ' directory. A menu entry is enabled only if its executable exists, and the
                ' current directory is set back to strApp_Dir afterwards.
                Directory.SetCurrentDirectory(strApp_Dir)
                Directory.SetCurrentDirectory("..")
                Me.mnuUtilities.Visible = True
                If System.IO.File.Exists(Path.Combine(Directory.GetCurrentDirectory, "LMDxP", "LexiumMDriveLMDxP.exe")) Then
                    procLMDxP.FileName = Path.Combine(Directory.GetCurrentDirectory, "LMDxP", "LexiumMDriveLMDxP.exe")
                    Me.mnuPulseAndDir.Enabled = True
                End If
                If System.IO.File.Exists(Path.Combine(Directory.GetCurrentDirectory, "LMDxE", "Lexium_MDrive_LMDxE.exe")) Then
                    procLMDxE.FileName = Path.Combine(Directory.GetCurrentDirectory, "LMDxE", "Lexium_MDrive_LMDxE.exe")
                    Me.mnuEthernet.Enabled = True
                End If
                If System.IO.File.Exists(Path.Combine(Directory.GetCurrentDirectory, "LMDxA", "Lexium Mdrive CANopen.exe")) Then
                    procLMDxA.FileName = Path.Combine(Directory.GetCurrentDirectory, "LMDxA", "Lexium Mdrive CANopen.exe")
                    Me.mnuCANopen.Enabled = True
                End If
                Directory.SetCurrentDirectory(strApp_Dir)
            Else
                Me.mnuUtilities.Visible = False
            End If
            ' A recorded window is restored when any terminal exists, or when a recorded editor
            ' index still falls within the document count.
            If PreviousActiveWindow.Type > 0 Then
                If iComm_Ct > 0 Or (PreviousActiveWindow.Type = 1 And PreviousActiveWindow.Pointer <= iDoc_Ct) Then
                    ' Only the last terminal's bLoading flag is polled. Messages are pumped until
                    ' it clears.
                    While iComm_Ct > 0 AndAlso NT(iComm_Ct).bLoading
                        System.Windows.Forms.Application.DoEvents()
                    End While
                    ' Type 1 restores an editor through NE. Any other type restores a terminal
                    ' through NT. Configure_Main_Menu then gets the same type.
                    If PreviousActiveWindow.Type = 1 Then
                        NE(PreviousActiveWindow.Pointer).Focus()
                        iActiveDoc = PreviousActiveWindow.Pointer
                    Else
                        NT(PreviousActiveWindow.Pointer).Focus()
                        iActiveCom = PreviousActiveWindow.Pointer
                    End If
                    Call Configure_Main_Menu(PreviousActiveWindow.Type)
                End If
            Else
                ' With nothing recorded, focus goes to the first editor that isn't minimized, or
                ' failing that the first terminal that isn't minimized. If all are minimized,
                ' nothing is focused.
                If iDoc_Ct > 0 Then
                    While NE(iDoc_Ct).bLoading
                        System.Windows.Forms.Application.DoEvents()
                    End While
                    For IDX = 1 To iDoc_Ct
                        If NE(IDX).WindowState <> FormWindowState.Minimized Then
                            NE(IDX).Focus()
                            Call Configure_Main_Menu(1)
                            Exit For
                        End If
                    Next
                ElseIf iComm_Ct > 0 Then
                    While NT(iComm_Ct).bLoading
                        System.Windows.Forms.Application.DoEvents()
                    End While
                    For IDX = 1 To iComm_Ct
                        If NT(IDX).WindowState <> FormWindowState.Minimized Then
                            NT(IDX).Focus()
                            Call Configure_Main_Menu(2)
                            Exit For
                        End If
                    Next
                End If
            End If
            bLoaded = True
            Me.UseWaitCursor = False
            ' ArrangeIcons lines up any minimized child windows along the bottom of the MDI area.
            Me.LayoutMdi(MdiLayout.ArrangeIcons)
        Catch ex As Exception
            ' An exception anywhere in the sequence is shown in a message box, and the remaining
            ' load steps are skipped.
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmDalleTix_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If bLoaded Then
            ' Only the position is tracked here, and only while the form is not minimized, so a
            ' minimized position is not saved.
            If WindowState <> FormWindowState.Minimized Then
                lVALNOTRATerm_Left = Me.Left
                lVALNOTRATerm_Top = Me.Top
            End If
        End If
    End Sub

    Private Sub frmDalleTix_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If bLoaded Then
            ' Size and position are recorded only in the Normal state, matching what FormClosed
            ' saves.
            If Me.WindowState = FormWindowState.Normal Then
                lVALNOTRATerm_Top = Me.Top
                lVALNOTRATerm_Left = Me.Left
                lVALNOTRATerm_Height = Me.Height
                lVALNOTRATerm_Width = Me.Width
            End If
        End If
    End Sub

    Private Sub ReturnFocusToEditor()
        ' iActiveDoc is a 1-based index into CTLe.
        With CTLe(iActiveDoc).rtbEditor
            .Focus()
        End With
    End Sub

    Private Sub ReturnFocusToTerminal()
        ' iActiveCom is a 1-based index into NT.
        NT(iActiveCom).CTLt.Focus()
    End Sub

    Private Sub ReturnFocusToActiveWindow()

        ' A dialog that disposes itself instead of closing leaves the windows disabled on Mono.
        For Each frmOpen As Form In Application.OpenForms : frmOpen.Enabled = True : Next
        ' Type 1 means an editor. Any other value sends focus to the active terminal.
        If ActiveWindow.Type = 1 Then
            Call ReturnFocusToEditor()
        Else
            Call ReturnFocusToTerminal()
        End If

    End Sub

    Private Sub Setup_Preferences()
        Dim IDX As Integer
        Dim bSettingsError As Boolean

        ' ReDim Preserve to 0 cuts each array down to its unused slot 0, so the entries below are
        ' added from index 1.
        ReDim Preserve CTLe(0)

        WindowCt = 0
        ReDim Preserve Windows(0)

        ReDim Preserve NE(0)
        ReDim Preserve NT(0)

        ' Each bSet_EditorSettings call returns True on failure. Because Or is used rather than
        ' OrElse, all eight lists are still loaded, and any one failure triggers the single
        ' message.
        bSettingsError = bSet_EditorSettings(1)      'RLD Reserved Words
        bSettingsError = bSettingsError Or bSet_EditorSettings(2)      'ReadOnly RLD Reserved Words
        bSettingsError = bSettingsError Or bSet_EditorSettings(3)      'HostReadOnly RLD Reserved Words
        bSettingsError = bSettingsError Or bSet_EditorSettings(4)      'First Words
        bSettingsError = bSettingsError Or bSet_EditorSettings(5)      'Loadable Words
        bSettingsError = bSettingsError Or bSet_EditorSettings(6)      'Host Reserved Words
        bSettingsError = bSettingsError Or bSet_EditorSettings(7)      'Host VALNOTRA Write Words
        bSettingsError = bSettingsError Or bSet_EditorSettings(8)      'Host VALNOTRA Varible Words

        If bSettingsError Then
            MDMsgBox("Missing (1 or more) Reserved Word Files." & vbNewLine & _
                     "There will be no color coding", _
                     MsgBoxStyle.Information, "Reserved Word Files", False, "")
        End If

        ' Documents take the first Windows slots. For example, with 3 documents they fill
        ' Windows(1) to Windows(3) and terminals start at 4. bPgmming and bGlobal grow to the same
        ' length as the documents.
        For IDX = 1 To iDoc_Ct
            WindowCt += 1
            ReDim Preserve Windows(WindowCt)
            Windows(WindowCt) = New ACTIVEWIN

            ' iDoc_Num is set to the current document before its window is created.
            iDoc_Num = IDX

            Call AddNewDocWin(IDX, Doc_Win(IDX).Name)
            ReDim Preserve bPgmming(IDX)
            ReDim Preserve bGlobal(IDX)
            bPgmming(IDX) = False
            bGlobal(IDX) = True
            Call LoadProgram(IDX, Doc_Win(IDX).Name)
        Next

        ' File history is built once, after every document has loaded.
        Call Fill_FileHistory()

        ' Terminals are added after the documents. With 2 documents and 1 terminal, Windows(3)
        ' gets Type 2 and Pointer 1.
        For IDX = 1 To iComm_Ct
            WindowCt += 1
            ReDim Preserve Windows(WindowCt)
            Windows(WindowCt) = New ACTIVEWIN
            Windows(WindowCt).Type = 2
            Windows(WindowCt).Name = ANSI_Win(IDX).Window.Name
            Windows(WindowCt).Pointer = IDX
            Call AddNewTermWin(IDX, ANSI_Win(IDX).Window.Name)
        Next
    End Sub
    
    Friend Sub ApplyNewCommSettings(ByVal bDefault As Boolean)
        ' The active window is marked as the current terminal. New comm settings then go to each
        ' terminal entry through its Pointer.
        ActiveWindow.Type = 2
        ActiveWindow.Pointer = iActiveCom

        For Doc As Integer = 1 To WindowCt
            If Windows(Doc).Type = 2 Then
                NT(Windows(Doc).Pointer).CTLt.Set_New_Comm_Settings(Windows(Doc).Pointer)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Restyles editors and rebuilds their text. It applies to those whose device matches iDrvType,
    ''' or to all editors when iDrvType is UNDEFINED. iActiveDoc points at each editor while it is
    ''' rebuilt. It and ActiveWindow.Pointer are restored after the loop.
    ''' </summary>
    Friend Sub ApplyNewDocSettings(ByVal View As EDITOR_WINDOW, ByVal iDrvType As Integer)
        Dim bDefAIndnt As Boolean
        Dim bDefTabEn As Boolean

        Dim iTmpActiveDoc As Integer = iActiveDoc
        Dim iTmpActiveWin As Integer = ActiveWindow.Pointer

        For Doc As Integer = 1 To WindowCt
            Dim CurText() As String
            If Windows(Doc).Type = 1 Then
                iActiveDoc = Windows(Doc).Pointer
                With CTLe(Windows(Doc).Pointer)
                    If iDrvType = Doc_Win(Windows(Doc).Pointer).Device Or _
                     iDrvType = eFIRMWARE_TYPE.UNDEFINED Then
                        Set_View(.DOCView, View)
                        bDefAIndnt = .DOCView.AIndnt
                        bDefTabEn = .DOCView.TabEn
                        ' Auto-indent and tabs are switched off while the lines are fed back in,
                        ' so the text is not altered. The saved values are put back afterwards.
                        .DOCView.AIndnt = False
                        .DOCView.TabEn = False
                        .rtbEditor.Font = New Font(.DOCView.Font.Font, .DOCView.Font.Size, FontStyle.Regular)
                        .rtbEditor.BackColor = .DOCView.BColor : .rtbEditor.ForeColor = .DOCView.FColor
                        CurText = .rtbEditor.Lines
                        ' Lines gives a trailing empty element when the text ends in a line feed.
                        ' For example, "A\nB\n" gives {"A","B",""}, which is trimmed to {"A","B"}
                        ' so no blank line is added. Empty text gives no lines and nothing is fed
                        ' back.
                        If .rtbEditor.Text.EndsWith(vbLf) Then ReDim Preserve CurText(CurText.Length - 2) 'MakeLoad_Cmd ends each line itself
                        .rtbEditor.Text = ""
                        For IDX As Integer = 0 To CurText.GetUpperBound(0)
                            Call MakeLoad_Cmd(CurText(IDX), "", True, False)
                        Next
                        ' Clearing Modified keeps the rebuild from counting as an unsaved change.
                        CType(.rtbEditor, RichTextBox).Modified = False
                        .DOCView.AIndnt = bDefAIndnt
                        .DOCView.TabEn = bDefTabEn
                    End If
                End With
            End If
        Next

        iActiveDoc = iTmpActiveDoc
        ActiveWindow.Pointer = iTmpActiveWin
    End Sub

    Private Sub Add_New_Document_Window()

        ' A new Windows slot and a new Doc_Win entry are appended. WinPtr links the document back
        ' to its Windows index.
        WindowCt += 1
        ReDim Preserve Windows(WindowCt)
        Windows(WindowCt) = New ACTIVEWIN

        'Keep track of open documents
        iDoc_Ct += 1
        ReDim Preserve Doc_Win(iDoc_Ct)
        Doc_Win(iDoc_Ct) = New VELLENO_WINDOW

        Doc_Win(iDoc_Ct).NewDoc = True
        Doc_Win(iDoc_Ct).WinPtr = WindowCt

        ReDim Preserve bGlobal(iDoc_Ct)

        ReDim Preserve bPgmming(iDoc_Ct)

        Call AddNewDocWin(iDoc_Ct, strNewFileName)

        Call LoadProgram(iDoc_Ct, Doc_Win(iDoc_Ct).Name)

        ' The name read here is whatever Doc_Win holds after AddNewDocWin and LoadProgram have
        ' run.
        Dim dtnew As FileInfo = My.Computer.FileSystem.GetFileInfo(Doc_Win(iDoc_Ct).Name)

        ' A name with no extension leaves the last and user directories unchanged.
        If dtnew.Extension <> "" Then
            strLastDirectory = dtnew.DirectoryName
            strUser_Dir = dtnew.DirectoryName
        End If
        Call Fill_FileHistory()

        bGlobal(iDoc_Ct) = True
        bPgmming(iDoc_Ct) = False
    End Sub

End Class
