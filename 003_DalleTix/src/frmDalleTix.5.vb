' Builds and refreshes the menus and toolbar of this MDI form, and routes menu commands to the
' active editor (CTLe(iActiveDoc)) or the active terminal (NT(iActiveCom).CTLt).
' Configure_Main_Menu, Fill_FileHistory and the window-list routines rebuild the dynamic parts of
' the Upload, Download, File and Window menus from shared state: the Windows array and WindowCt,
' the NE and NT window arrays, and the Doc_Win and ANSI_Win records, whose Device values decide
' which commands appear. Other handlers open dialogs for settings, preference files, capture,
' firmware upgrade and the simulator. Loading a preference file has a fixed order: optionally save
' the current settings, close every window, zero the document and terminal counts, and then
' re-read and apply the settings in Load_Settings.
Imports System.IO
Imports CommPort
Imports System.IO.Ports
Imports RTBExProject

Partial Public Class frmDalleTix
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the Upload and Download submenus, then switches the rest of the menu and toolbar
    ''' between editor and terminal mode. When iType is 2 the submenus list the open editor windows
    ''' (NE) plus a file item; otherwise they list the open terminal windows (NT). Every item added
    ''' to one submenu is wired to the same handler, Upload or Download, and the items differ only
    ''' in their text. A separate test against EDITOR picks which commands are enabled or shown.
    ''' </summary>
    Friend Sub Configure_Main_Menu(ByVal iType As Integer)
        With Me
            'Main Tab
            '----------------

            On Error Resume Next

            ' Unless the active window matches both WinTyp (its type) and DrvTyp (its device), both assistant panels
            ' are hidden, the menu is unchecked and CloseForms runs. Because of On Error Resume
            ' Next above, any failing step in this routine is skipped silently, for example an
            ' index into NE, NT or ANSI_Win with no window behind it.
            If (AssistantTypes.WinTyp <> ActiveWindow.Type) Or (AssistantTypes.DrvTyp <> If(ActiveWindow.Type = 1, Doc_Win(ActiveWindow.Pointer).Device, ANSI_Win(ActiveWindow.Pointer).Device)) Then
                .pnlPgmmgAssistant.Visible = False
                .pnlConfigAssistant.Visible = False
                .mnuAssistant.Checked = False
                CloseForms()
            End If

            Dim I As Integer
            Dim mnuPREST As ToolStripMenuItem
            Dim ToolStpSeparator1 As ToolStripSeparator
            Dim mnuDOENTE As ToolStripMenuItem
            Dim mnuDOCOMM As ToolStripMenuItem
            Dim mnuUPFRMTRM As ToolStripMenuItem
            Dim ToolStpSeparator2 As ToolStripSeparator
            Dim mnuGOENTE As ToolStripMenuItem
            Dim mnuGOCOMM As ToolStripMenuItem

            Dim upitems As ToolStripItemCollection
            upitems = mnuUpload.DropDownItems
            ' Clearing first lets this routine run again on every window switch without adding
            ' duplicate items.
            upitems.Clear()

            'Upload
            '-----------

            If iType = 2 Then

                ' Editor entries are added only when NE.Count exceeds 1. Slots from 1 to iDoc_Ct
                ' that hold Nothing are skipped, so the list shows only the windows that exist.
                If NE.Count > 1 Then
                    For I = 1 To iDoc_Ct
                        If Not IsNothing(NE(I)) Then
                            mnuDOENTE = New ToolStripMenuItem
                            mnuDOENTE.Text = "To: " & NE(I).Text
                            upitems.Add(mnuDOENTE)
                            AddHandler mnuDOENTE.Click, AddressOf Upload
                        End If
                    Next
                    ' The separator is added only when editor entries were listed, and it divides
                    ' them from the "To: File..." item below.
                    ToolStpSeparator1 = New ToolStripSeparator
                    upitems.Add(ToolStpSeparator1)

                End If

                mnuDOCOMM = New ToolStripMenuItem
                mnuDOCOMM.Text = "To: File..."
                upitems.Add(mnuDOCOMM)
                AddHandler mnuDOCOMM.Click, AddressOf Upload
            Else
                ' In terminal mode there is no file item. If NT.Count is not above 1, the Upload
                ' submenu is left empty.
                If NT.Count > 1 Then
                    For I = 1 To iComm_Ct
                        If Not IsNothing(NT(I)) Then
                            mnuUPFRMTRM = New ToolStripMenuItem
                            mnuUPFRMTRM.Text = "From: " & NT(I).Text
                            upitems.Add(mnuUPFRMTRM)
                            AddHandler mnuUPFRMTRM.Click, AddressOf Upload
                        End If
                    Next
                End If
            End If
            upitems = Nothing

            Dim dnitems As ToolStripItemCollection
            dnitems = mnuDownload.DropDownItems
            dnitems.Clear()

            'Download
            '-----------

            If iType = 2 Then

                ' Same rule as the Upload list: editor entries plus a separator only when NE.Count
                ' exceeds 1, and the file item always.
                If NE.Count > 1 Then
                    For I = 1 To iDoc_Ct
                        If Not IsNothing(NE(I)) Then
                            mnuGOENTE = New ToolStripMenuItem
                            mnuGOENTE.Text = "From: " & NE(I).Text
                            dnitems.Add(mnuGOENTE)
                            AddHandler mnuGOENTE.Click, AddressOf Download
                        End If
                    Next
                    ToolStpSeparator2 = New ToolStripSeparator
                    dnitems.Add(ToolStpSeparator2)
                End If
                mnuGOCOMM = New ToolStripMenuItem
                mnuGOCOMM.Text = "From: File..."
                dnitems.Add(mnuGOCOMM)
                AddHandler mnuGOCOMM.Click, AddressOf Download
            Else
                If NT.Count > 1 Then
                    For I = 1 To iComm_Ct
                        If Not IsNothing(NT(I)) Then
                            mnuPREST = New ToolStripMenuItem
                            mnuPREST.Text = "To: " & NT(I).Text
                            dnitems.Add(mnuPREST)
                            AddHandler mnuPREST.Click, AddressOf Download
                        End If
                    Next
                End If
            End If
            dnitems = Nothing

            ' Editor mode. File, undo and edit commands are enabled, and the terminal-only menus
            ' are hidden.
            If iType = EDITOR Then
                mnuNew.Enabled = True
                mnuOpen.Enabled = True
                mnuSave.Enabled = True
                mnuSaveAs.Enabled = True
                mnuPrint.Enabled = True
                undo.Enabled = True
                redo.Enabled = True
                cut.Enabled = True
                delete.Enabled = True
                ' The simulator is offered only for the active document's devices 1, 2, 4, 5 and
                ' 6. For example, Device 3 leaves mnuSimulator disabled.
                Select Case Doc_Win(ActiveWindow.Pointer).Device
                    Case 1, 2, 4, 5, 6
                        mnuSimulator.Enabled = True
                    Case Else
                        mnuSimulator.Enabled = False
                End Select
                tssTerminalUtilities.Visible = False
                mnuFindComm.Visible = False
                tssReMap.Visible = False
                mnuRemapDrive.Visible = False
                mnuShaftFlatPos.Visible = False
                mnuMotorPWMSettings.Visible = False
                tssRamViewer.Visible = False
                mnuRamViewer.Visible = False
                ' The assistant button caption and group label follow bPgmming for the active
                ' document: True gives "End Programming" and "Local", and False gives "Start
                ' Programming" and "Global".
                If mnuAssistant.Checked Then
                    btnStartPgmming.Enabled = True
                    If bPgmming(iActiveDoc) = True Then
                        btnStartPgmming.Text = "End Programming"
                        gbGlobal.Text = "Local"
                    Else
                        btnStartPgmming.Text = "Start Programming"
                        gbGlobal.Text = "Global"
                    End If
                End If
                mnuCapture.Enabled = False
                mnuUpgrade.Enabled = False
                ReturnFocusToEditor()

                tsbtnNew.Enabled = True
                tsbtnOpen.Enabled = True
                tsbtnSave.Enabled = True
                tsbtnCut.Enabled = True
                tsbtnClearTerminal.Enabled = False
                tsbtnPrint.Enabled = True
            Else
                ' Terminal mode. New, Open and the edit commands are disabled, while Save, Save As
                ' and Print stay enabled in the menu. The device-dependent items below read
                ' ANSI_Win(iActiveCom), not ActiveWindow.Pointer.
                mnuNew.Enabled = False
                mnuOpen.Enabled = False
                mnuSave.Enabled = True
                mnuSaveAs.Enabled = True
                mnuPrint.Enabled = True
                undo.Enabled = False
                redo.Enabled = False
                cut.Enabled = False
                delete.Enabled = False
                mnuSimulator.Enabled = False
                tssTerminalUtilities.Visible = True
                mnuFindComm.Visible = True
                mnuShaftFlatPos.Visible = True
                ' Device ranges: shaft flat position is enabled for 1 to 4, motor PWM settings are
                ' visible only for 4, and remap drive is visible for 1 to 3. For example, Device 4
                ' enables shaft flat position and shows PWM settings but hides remap.
                If (ANSI_Win(iActiveCom).Device >= 1) And (ANSI_Win(iActiveCom).Device <= 4) Then
                    mnuShaftFlatPos.Enabled = True
                Else
                    mnuShaftFlatPos.Enabled = False
                End If
                If (ANSI_Win(iActiveCom).Device = 4) Then
                    mnuMotorPWMSettings.Visible = True
                Else
                    mnuMotorPWMSettings.Visible = False
                End If
                If (ANSI_Win(iActiveCom).Device = 1) Or (ANSI_Win(iActiveCom).Device = 2) _
                    Or (ANSI_Win(iActiveCom).Device = 3) Then
                    tssReMap.Visible = True
                    mnuRemapDrive.Visible = True
                Else
                    tssReMap.Visible = False
                    mnuRemapDrive.Visible = False
                End If
                ' bFactory alone decides whether the RAM viewer and drive settings are shown. The
                ' editor branch never touches mnuDriveSettings, so it keeps whatever state it was
                ' last given here.
                If bFactory = False Then
                    tssRamViewer.Visible = False
                    mnuRamViewer.Visible = False
                    mnuDriveSettings.Visible = False
                Else
                    tssRamViewer.Visible = True
                    mnuRamViewer.Visible = True
                    mnuDriveSettings.Visible = True
                End If
                mnuCapture.Enabled = True
                mnuUpgrade.Enabled = True

                tsbtnNew.Enabled = False
                tsbtnOpen.Enabled = False
                tsbtnSave.Enabled = True
                tsbtnCut.Enabled = False
                tsbtnClearTerminal.Enabled = True
                tsbtnPrint.Enabled = False

            End If

        End With

    End Sub

    ''' <summary>
    ''' Starts capturing terminal output to a file. The default name "Capture.txt" is used when none
    ''' was set. Capture mode is switched on only when the file dialog returns Yes and the name is
    ''' still non-empty. Because of On Error Resume Next, a failure such as no terminal at
    ''' iActiveCom is skipped silently.
    ''' </summary>
    Private Sub mnuCapture_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCapture.MouseUp

        'Capture Tab - Drive terminal spots
        '--------------------------------

        With Me
            On Error Resume Next

            If strCAPT_FileName.Length = 0 Then strCAPT_FileName = "Capture.txt"
            If drGet_File(1, 1, strCAPT_FileName) = System.Windows.Forms.DialogResult.Yes Then
                If Len(strCAPT_FileName) > 0 Then
                    NT(iActiveCom).CTLt.Set_Capture_Mode(True)
                End If
            End If
            On Error GoTo 0
        End With
    End Sub

    ''' <summary>
    ''' The flag passed to Pause_Resume_Capture is the current value of bCapture_OK.
    ''' </summary>
    Private Sub mnuPauseCapture_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPauseCapture.MouseUp

        'Capture Tab - Drive terminal spots
        '--------------------------------

        With Me
            If bCapture_OK = True Then
                NT(iActiveCom).CTLt.Pause_Resume_Capture(True)
            Else
                NT(iActiveCom).CTLt.Pause_Resume_Capture(False)
            End If
        End With
    End Sub

    Private Sub mnuStopCapture_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuStopCapture.MouseUp

        'Capture Tab - Drive terminal spots
        '--------------------------------

        With Me
            NT(iActiveCom).CTLt.Set_Capture_Mode(False)
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the file history list at the bottom of the File menu. The first 16 items are fixed
    ''' menu entries, and every item after them is a history entry. The error handler shows the
    ''' message, and Resume Next continues with the statement after the one that failed, so one bad
    ''' entry does not stop the rest of the list.
    ''' </summary>
    Friend Sub Fill_FileHistory()

        'File Tab - File History
        '--------------------------

        Dim iFirstAddCt As Integer = 16
        Dim mnuFILX As ToolStripMenuItem
        Dim I As Integer
        Dim Itm As Integer

        On Error GoTo L0

        With Me
            Dim filehist As ToolStripItemCollection
            filehist = mnuFile.DropDownItems

            If iVALNOTRATerm_Rem_FileHistory <> 0 Then
                I = 0
                If iFile_History_Ct <= iVALNOTRATerm_Max_FileHistory Then
                    I = 1
                Else
                    ' Only the newest iVALNOTRATerm_Max_FileHistory entries are shown. For example,
                    ' 12 entries with a maximum of 8 gives I = 12 - 8 + 1 = 5, which lists entries
                    ' 5 to 12.
                    I = iFile_History_Ct - iVALNOTRATerm_Max_FileHistory + 1
                End If
                tssFileHistory.Enabled = True
                tssFileHistory.Visible = True
                ' Items at index 16 and beyond are history entries. All of them are removed before
                ' the list is rebuilt, and the first 16 File menu items are kept.
                If filehist.Count >= iFirstAddCt Then
                    Do Until filehist.Count <= iFirstAddCt
                        filehist.RemoveAt(iFirstAddCt)
                    Loop
                End If
                For Itm = I To iFile_History_Ct
                    ' This is incremented before the Add, so iFirstAddCt - 1 is the index of the
                    ' item just added (16 for the first one).
                    iFirstAddCt += 1
                    mnuFILX = New ToolStripMenuItem
                    mnuFILX.Text = strFile_History(Itm)
                    ' The item's Name holds its index into strFile_History as text, for example
                    ' "7" for strFile_History(7).
                    mnuFILX.Name = Itm.ToString
                    filehist.Add(mnuFILX)
                    filehist.Item(iFirstAddCt - 1).Visible = True
                    ' Entries whose file no longer exists are still listed, but they are disabled.
                    If File.Exists(strFile_History(Itm)) Then
                        filehist.Item(iFirstAddCt - 1).Enabled = True
                    Else
                        filehist.Item(iFirstAddCt - 1).Enabled = False
                    End If
                Next
            Else
                ' With history turned off, only the history separator is disabled and hidden.
                tssFileHistory.Enabled = False
                tssFileHistory.Visible = False
            End If

            filehist = Nothing
        End With
        Exit Sub
L0:
        MDMsgBox(Err.Description, MsgBoxStyle.OkOnly, "", False, "")
        Resume Next
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Shows the general settings dialog modally. bGeneralChanged is cleared first, so only a
    ''' change made in this dialog triggers the refresh below. After a change, every editor caption
    ''' is reset to either the full path or the bare file name, for example a path ending in
    ''' prog.txt shows as just "prog.txt" when iVALNOTRATerm_Full_Name is 0. The toolbar, green bar
    ''' and status bar are then shown or hidden from their hide flags.
    ''' </summary>
    Private Sub tsmGeneral_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmGeneral.MouseUp

        'Tools Tab - Settings and Preferences
        '---------------------------------

        Dim I As Integer
        Dim fl As System.IO.FileInfo

        bGeneralChanged = False
        frmDalleTixSettings.ShowDialog(Me)
        If bGeneralChanged Then
            With Me
                For I = 1 To WindowCt
                    If Windows(I).Type = EDITOR Then
                        If iVALNOTRATerm_Full_Name <> 0 Then
                            NE(Windows(I).Pointer).Text = Doc_Win(Windows(I).Pointer).Name
                        Else
                            fl = My.Computer.FileSystem.GetFileInfo(Doc_Win(Windows(I).Pointer).Name)
                            NE(Windows(I).Pointer).Text = fl.Name
                        End If
                        With NE(Windows(I).Pointer) : .ShowIcon = Not .ShowIcon : .ShowIcon = Not .ShowIcon : End With 'repaints the caption on Mono
                    End If
                Next
                tsMDrivePgmmr.Visible = Not bHideToolBar
                tsGreenBar.Visible = Not bHideGreenPnl
                ssMDriveProgrammer.Visible = Not bHideStatusBar
            End With
        End If
    End Sub

    Private Sub tsmEditor_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmEditor.MouseUp

        'Tools Tab - Editor Settings
        '---------------------------------------------

        With Me
            ' Editor settings always apply to the document at iActiveDoc.
            CTLe(iActiveDoc).Get_Set_Editor_Settings()
        End With

    End Sub

    Private Sub tsmTerminal_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmTerminal.MouseUp

        'Tools Tab - Terminal Settings
        '-----------------------------

        With Me
            ' The menu item that was clicked is passed on to the terminal control as sender.
            NT(iActiveCom).CTLt.Get_Set_Terminal_Settings(sender)
        End With

    End Sub

    Private Sub saveprefs_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles saveprefs.MouseUp

        'Tools Tab - Save Preferences
        '---------------------------

        With Me
            WriteSetupInfo()
        End With

    End Sub

    ''' <summary>
    ''' Saves the preferences to a new file while keeping the active preference file. WriteSetupInfo
    ''' writes to strINI_FileName, so that name is pointed at the chosen strPref_FileName only for
    ''' the write and then restored.
    ''' </summary>
    Private Sub saveprefsas_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles saveprefsas.MouseUp

        'Tools Tab - Save As
        '----------------------

        With Me
            Dim strINI_FileNameSave As String = ""
            strINI_FileNameSave = strINI_FileName
            If drGet_File(1, 3, strINI_FileName) = System.Windows.Forms.DialogResult.Yes Then
                strINI_FileName = strPref_FileName
                WriteSetupInfo()
                strINI_FileName = strINI_FileNameSave
                Application.DoEvents()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads a different preference file and rebuilds the workspace from it. The ORed style works
    ''' out to YesNoCancel, because OkCancel (1) Or AbortRetryIgnore (2) gives 3. Yes saves the
    ''' current settings first, Cancel stops here, and any other answer goes on without saving.
    ''' </summary>
    Private Sub mnuLoadPrefs_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLoadPrefs.MouseUp

        'Tools Tab - Save before Exit
        '---------------------------

        With Me
            Dim iSaveAnswer As DialogResult

            iSaveAnswer = MDMsgBox("Save Current Settings?", MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore _
                                                Or MsgBoxStyle.OkCancel, "Load Preference File", False, "")

            If iSaveAnswer = System.Windows.Forms.DialogResult.Yes Then
                WriteSetupInfo()
            ElseIf iSaveAnswer = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            ' The steps must run in this order: point strINI_FileName at the chosen file, close
            ' every window, zero the document and terminal counts, and only then reload. This way
            ' no window survives with indexes from the old settings.
            If drGet_File(2, 3, strINI_FileName) = System.Windows.Forms.DialogResult.Yes Then
                .UseWaitCursor = True
                strINI_FileName = strPref_FileName
                Close_All_Windows()
                iDoc_Ct = 0
                iComm_Ct = 0
                Load_Settings()
                Application.DoEvents()
                .UseWaitCursor = False

            End If
        End With
    End Sub

    ''' <summary>
    ''' Renames only the first entry in Windows(1 to WindowCt) whose Name matches. If nothing
    ''' matches, nothing changes.
    ''' </summary>
    Private Sub Rename_Windows_Item(ByVal strOldName As String, ByVal strNewName As String)
        'This changes the name of a window
        Dim I As Integer
        For I = 1 To WindowCt
            If Windows(I).Name = strOldName Then
                Windows(I).Name = strNewName
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only the first Window menu item whose text matches is renamed.
    ''' </summary>
    Friend Sub Rename_WindowList_Item(ByVal strOldName As String, ByVal strNewName As String)

        For Each msm As ToolStripItem In mnuWindow.DropDownItems
            If msm.Text = strOldName Then
                msm.Text = strNewName
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only the first File menu item whose text matches, such as a history entry, is renamed.
    ''' </summary>
    Friend Sub Rename_FileList_Item(ByVal strOldName As String, ByVal strNewName As String)

        For Each msm As ToolStripItem In mnuFile.DropDownItems
            If msm.Text = strOldName Then
                msm.Text = strNewName
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes every Window menu item after the item named "mnuWindowSeperator". Children counts
    ''' items as they are visited, so Children - 1 is the zero-based index of the first item after
    ''' the separator. Items are removed from the end back to that index, which keeps the remaining
    ''' indexes valid. The loop then exits at once, so it never keeps walking the changed
    ''' collection. For example, with the separator at index 4, the next item gives Children 6, and
    ''' indexes Count-1 down to 5 are removed. If nothing follows the separator, nothing is removed.
    ''' </summary>
    Friend Sub ClearWindowList()

        Dim GetWindowsFromHere As Boolean = False
        Dim ClearList As Boolean = False
        Dim Children As Integer = 0
        Dim I As Integer, inserted As Integer = 0

        For Each msm As ToolStripItem In mnuWindow.DropDownItems
            Children += 1
            If msm.Name = "mnuWindowSeperator" Then
                GetWindowsFromHere = True
            ElseIf GetWindowsFromHere = True Then
                For I = mnuWindow.DropDownItems.Count - 1 To Children - 1 Step -1
                    mnuWindow.DropDownItems.RemoveAt(I)
                Next
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds one item for each of Windows(1), Windows(2) and so on until the menu holds 5 + WindowCt
    ''' items, so it expects exactly five fixed items, as left by ClearWindowList. For example, with
    ''' WindowCt 3 it adds Windows(1) to Windows(3).
    ''' </summary>
    Friend Sub FillWindowList()

        Dim I As Integer
        Do Until mnuWindow.DropDownItems.Count >= 5 + WindowCt
            I += 1
            Dim mnuWIND As New ToolStripMenuItem
            mnuWIND.Text = Windows(I).Name
            ' The Name is the window's index as text, and the Item(Name) lookup below finds the
            ' new item by that key.
            mnuWIND.Name = I.ToString
            If Windows(I).Type = EDITOR Then
                mnuWIND.Image = IL.Images("doc")
            Else
                mnuWIND.Image = IL.Images("comm")
            End If
            mnuWIND.Enabled = True
            mnuWIND.Visible = True
            mnuWindow.DropDownItems.Add(mnuWIND)
            mnuWindow.DropDownItems.Item(mnuWIND.Name).Visible = True
        Loop

    End Sub

    Friend Sub AddWindowList()

        Dim GetWindowsFromHere As Boolean = False
        Dim ClearList As Boolean = False
        Dim Children As Integer = 0
        Dim I As Integer


        For Each msm As ToolStripItem In mnuWindow.DropDownItems
            Children += 1
            If msm.Name = "mnuWindowSeperator" Then
                GetWindowsFromHere = True
                If WindowCt > 0 Then
                    msm.Visible = True
                End If
            ElseIf GetWindowsFromHere = True Then
                I += 1
            End If
        Next
        Do Until mnuWindow.DropDownItems.Count - Children + I >= WindowCt
            I += 1
            Dim mnuWIND As New ToolStripMenuItem
            mnuWIND.Text = Windows(I).Name
            mnuWIND.Name = I.ToString
            If Windows(I).Type = EDITOR Then
                mnuWIND.Image = IL.Images("doc")
            Else
                mnuWIND.Image = IL.Images("comm")
            End If
            mnuWIND.Enabled = True
            mnuWIND.Visible = True
            mnuWindow.DropDownItems.Add(mnuWIND)
            mnuWindow.DropDownItems.Item(mnuWIND.Name).Visible = True
        Loop

    End Sub

    ''' <summary>
    ''' Closes windows from the last entry of Windows backwards until WindowCt is 0. The loop has no
    ''' other exit, so each Close must lower WindowCt. Afterwards the array is reset to a single
    ''' empty ACTIVEWIN at index 0.
    ''' </summary>
    Private Sub Close_All_Windows()
        Do While WindowCt <> 0
            ActiveWindow = Windows(WindowCt)
            If ActiveWindow.Type = EDITOR Then
                NE(ActiveWindow.Pointer).Close()
            Else
                NT(ActiveWindow.Pointer).Close()
            End If
        Loop

        WindowCt = 0
        ReDim Windows(WindowCt)
        Windows(WindowCt) = New ACTIVEWIN
    End Sub

    ''' <summary>
    ''' Re-reads the setup and resets the per-document flags to one slot at index 0, with
    ''' programming off and global on. It then applies the preferences and restores the form's size,
    ''' position and state.
    ''' </summary>
    Private Sub Load_Settings()

        GetSetupInfo()
        ReDim bPgmming(0)
        ReDim bGlobal(0)
        bPgmming(0) = False
        bGlobal(0) = True
        bFileLoading = False
        Setup_Preferences()

        With Me

            .Size = New Size(lVALNOTRATerm_Width, lVALNOTRATerm_Height)
            ' A stored left or top of -1 means no saved position, so the form keeps its current
            ' location.
            If lVALNOTRATerm_Left <> -1 And lVALNOTRATerm_Top <> -1 Then
                .Left = lVALNOTRATerm_Left
                .Top = lVALNOTRATerm_Top
            End If

            ' Stored value 1 is FormWindowState.Minimized, and it is turned into Normal so the
            ' form never opens minimized. Other values are cast directly, so 2 opens maximized.
            If iVALNOTRATerm_WindowState = 1 Then
                .WindowState = FormWindowState.Normal
            Else
                .WindowState = iVALNOTRATerm_WindowState
            End If

            .Show()

            ' Clears the find and replace state so the reloaded session starts with no pending
            ' search.
            strResponse = ""
            iFindCt = 0
            iReplaceCt = 0

        End With

    End Sub

    'Edit Tab - Cut, Copy, and Paste Spots
    '-------------------------------

    Private Sub cut_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cut.Click, tsbtnCut.Click, mnuGen_Cut.Click

        ' Acts on the editor at iActiveDoc without checking the active window type. With nothing
        ' selected, nothing is cut.
        With CTLe(iActiveDoc).rtbEditor

            If .SelectionLength > 0 Then  'Text Selected?
                .Cut()  'Cut the text and place it on the clipboard
            End If

        End With
    End Sub

    Private Sub copy_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles copy.Click, tsbtnCopy.Click, mnuGen_Copy.Click

        ' An editor copies with the RichTextBox itself. A terminal's selection goes through
        ' strParseCopy, so its line feeds reach the clipboard as carriage return plus line feed.
        If ActiveWindow.Type = EDITOR Then
            With CTLe(iActiveDoc).rtbEditor
                If .SelectionLength > 0 Then 'Text Selected?
                    .Copy()  'Copy the text and place it on the clipboard
                End If
            End With
        Else
            With NT(iActiveCom).CTLt.vellenoComm
                If .SelLength > 0 Then 'Text Selected?
                    System.Windows.Forms.Clipboard.Clear()
                    Clipboard.SetText(strParseCopy(.SelText), TextDataFormat.Text) 'Copy the text and place it on the clipboard
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Returns the text with a carriage return put before every line feed, using 1-based Mid. For
    ''' example, "a" &amp; vbLf &amp; "b" becomes "a" &amp; vbCr &amp; vbLf &amp; "b". A carriage
    ''' return that was already there is kept, so vbCrLf turns into vbCr &amp; vbCr &amp; vbLf.
    ''' Empty input returns "".
    ''' </summary>
    Private Function strParseCopy(ByVal strTerm As String) As String
        Dim X As Integer
        strParseCopy = ""
        If strTerm.Length = 0 Then Return ""
        For X = 1 To strTerm.Length
            If Mid(strTerm, X, 1) = vbLf Then
                strParseCopy &= vbCr
            End If
            strParseCopy &= Mid(strTerm, X, 1)
        Next
    End Function

    Private Sub paste_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles paste.Click, tsbtnPaste.Click, mnuGen_Paste.Click

        With Me
            ' In an editor, this pastes through CTLe's PasteClipboard. In a terminal, the branch
            ' puts the terminal's selection on the clipboard, the same steps as copy.
            If ActiveWindow.Type = EDITOR Then
                With CTLe(iActiveDoc)
                    .PasteClipboard()
                End With
            Else
                With NT(iActiveCom).CTLt.vellenoComm
                    If .SelLength > 0 Then 'Text Selected?
                        System.Windows.Forms.Clipboard.Clear()
                        Clipboard.SetText(strParseCopy(.SelText), TextDataFormat.Text) 'Copy the text and place it on the clipboard
                    End If
                End With
            End If
        End With

    End Sub

    'Del (or the menus' Delete) removes the selection, or the character after the caret
    Private Sub delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles delete.Click, mnuGen_Delete.Click
        If ActiveWindow.Type = EDITOR Then
            With CTLe(iActiveDoc).rtbEditor
                ' With no selection and the caret at the very end of the text, nothing is deleted.
                If .SelectionLength = 0 And .SelectionStart < .TextLength Then .SelectionLength = 1
                If .SelectionLength > 0 Then .SelectedText = ""
            End With
        End If
    End Sub

    'Select rather than SelectAll, which on Mono selects nothing every other time
    Private Sub selall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selall.Click
        If ActiveWindow.Type = EDITOR Then CTLe(iActiveDoc).rtbEditor.Select(0, CTLe(iActiveDoc).rtbEditor.TextLength)
    End Sub

    ''' <summary>
    ''' Firmware upgrade. A Yes from the file dialog with a non-empty strUpgd_File leads to the
    ''' unlock dialog, which must return OK before the upgrade dialog opens, and No from the upgrade
    ''' dialog reports a failure. A No from the file dialog builds a "wrong file" message whose
    ''' expected file pattern depends on the active terminal's Device. Unlisted devices get a
    ''' generic pattern list, which is longer when bFactory is set. Any other result does nothing.
    ''' </summary>
    Private Sub mnuUpgrade_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUpgrade.MouseUp
        Dim iResponse As DialogResult
        Dim strMsg As String = ""
        iResponse = drGet_File(2, 4, "")
        If iResponse = System.Windows.Forms.DialogResult.Yes Then
            If strUpgd_File.Length > 0 Then
                iResponse = frmUnlock.ShowDialog(Me)
                If iResponse = System.Windows.Forms.DialogResult.OK Then
                    iResponse = frmUpgrade.ShowDialog(Me)
                    If iResponse = System.Windows.Forms.DialogResult.No Then
                        MDMsgBox("Update Firmware Failed." & vbCr & "Make sure Drive is properly" & vbCr _
                                   & "CONNECTED and in UPGRADE Mode and try again.", MsgBoxStyle.Exclamation, "Upgrading", False, "")
                    End If
                End If
            End If
        ElseIf iResponse = System.Windows.Forms.DialogResult.No Then
            strMsg = "Incorrect File Selected!" & vbCr & "Select"
            If ANSI_Win(iActiveCom).Device = 1 Then
                strMsg &= " ""LMDxM~~~~.VALNOTRA"" and try again."
            ElseIf ANSI_Win(iActiveCom).Device = 2 Then
                strMsg &= " ""LMDAM~~~~.VALNOTRA"" and try again."
            ElseIf ANSI_Win(iActiveCom).Device = 3 Then
                strMsg &= " ""LMDxP~~~~.VALNOTRA"" and try again."
            ElseIf ANSI_Win(iActiveCom).Device = 6 Then
                strMsg &= " ""MDI~~~~.VELLENO"" and try again."
            ElseIf ANSI_Win(iActiveCom).Device = 5 Then
                strMsg &= " ""ASI~~~~.VELLENO"" and try again."
            Else
                If bFactory Then
                    strMsg &= " ""*.VALNOTRA, *.MOT, *.VELLENO or *.HEX"" File and try again."
                Else
                    strMsg &= " ""*.VALNOTRA or *.VELLENO"" File and try again."
                End If
            End If
            MDMsgBox(strMsg, MsgBoxStyle.Exclamation, "Upgrading", False, "")
        Else
        End If
    End Sub

    'Drive Terminal Tab
    '-------------------------------------------------

    Private Sub tsbtnClearTerminal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnClearTerminal.Click
        ' Clears only the text shown in the active terminal.
        NT(iActiveCom).CTLt.vellenoComm.ctlText = ""
    End Sub

    ''' <summary>
    ''' Toggles the simulator window by the menu check mark. Both Select cases do the same thing, so
    ''' any editor device opens it, and a terminal window only gets a message. On closing, bIniting
    ''' is set on the simulator form before it is disposed.
    ''' </summary>
    Private Sub mnuSimulator_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSimulator.Click
        Dim OpenWhatType As Integer = 0

        If mnuSimulator.Checked = False Then
            If ActiveWindow.Type = EDITOR Then
                OpenWhatType = Doc_Win(ActiveWindow.Pointer).Device
                frmSimulator.MdiParent = Me         'before Show: Mono cannot move a shown window into the MDI client
                Select Case (OpenWhatType)
                    Case 1, 2
                        frmSimulator.Show()
                        mnuSimulator.Checked = True
                    Case Else
                        frmSimulator.Show()
                        mnuSimulator.Checked = True
                End Select
            Else
                MDMsgBox("Active window is not an Editor", MsgBoxStyle.Information, "Simulator", False, "")
            End If
        Else
            mnuSimulator.Checked = False
            frmSimulator.bIniting = True
            frmSimulator.Dispose()
            mnuSimulator.Checked = False
        End If

    End Sub


    Private Sub mnuFindComm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFindComm.Click
        ' The check mark is set before the modal dialog opens and is not cleared here.
        mnuFindComm.Checked = True
        frmFindCommSetting.ShowDialog(Me)
    End Sub

    Private Sub mnuErrList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuErrList.Click, tsbtnErrorList.Click


        ' The check mark tracks whether the error list is open, and closing disposes the form
        ' instead of hiding it.
        If mnuErrList.Checked = False Then
            mnuErrList.Checked = True
            frmErrorLists.Show()
        Else
            frmErrorLists.Dispose()
            mnuErrList.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' This handler and the two after it pass an MdiLayout value to LayoutMdi, which arranges the
    ''' MDI child windows inside this form.
    ''' </summary>
    Private Sub mnuArrangeIcons_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArrangeIcons.MouseUp
        Me.LayoutMdi(System.Windows.Forms.MdiLayout.ArrangeIcons)
    End Sub

    Private Sub mnuTileHoriz_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTileHoriz.MouseUp
        Me.LayoutMdi(System.Windows.Forms.MdiLayout.TileHorizontal)
    End Sub

    Private Sub mnuTileVert_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTileVert.MouseUp
        Me.LayoutMdi(System.Windows.Forms.MdiLayout.TileVertical)
    End Sub


End Class
