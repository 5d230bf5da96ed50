' Opens, creates and saves the editor documents and terminal windows of this MDI parent form. A
' new document goes through AddNewDocWin, which sizes the child from the Doc_Win(0) template, puts
' the CTLe editor into a new frmEdit, then updates file history, the window list and the menus. An
' opened file goes either to a new window or, through PutDocInCurDocWin, into the active editor,
' where LoadProgram replays it line by line through MakeLoad_Cmd. Terminals follow the same
' pattern through mnuNewTerminalWin_MouseUp and AddNewTermWin, using ANSI_Win(0) as their
' template. The methods share the form-level arrays Doc_Win, ANSI_Win, Windows, CTLe, NE and NT,
' the counters WindowCt and iComm_Ct, and the active indexes iActiveDoc and iActiveCom, so an
' array must be grown before its new index is used.
#Region "Imports"

Imports System
Imports System.IO
Imports System.Text
Imports System.Security.Permissions
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Reflection
Imports System.ComponentModel
Imports RTBExVB
Imports System.Security.Cryptography
Imports System.Windows.Forms.DataVisualization.Charting
Imports CommPort

#End Region

#Region "MDI_Parent"

Partial Public Class frmDalleTix
    Inherits System.Windows.Forms.Form

#Region "Private Sub AddNewDocWin(iCt)"
    ''' <summary>
    ''' Builds the child editor window for slot iCt, which the caller must already have allocated in
    ''' Doc_Win, as it must the Windows entry at WindowCt, whose fields are only filled in here.
    ''' Position and size are computed only when Doc_Win(iCt).NewDoc is set; an existing entry keeps
    ''' its stored geometry. Any exception is reported through MDMsgBox instead of propagating.
    ''' </summary>
    Private Sub AddNewDocWin(ByVal iCt As Integer, ByVal strFile As String)

#Region "    Dim"
        Dim curFile As System.IO.FileInfo
        Dim strDocName As String = ""
        Dim iFileType As Integer
        Dim szClient As Size
        Dim iHeight As Integer
        Dim NS As frmSimulator
#End Region

        Try
        '   Refresh Bottom of Doc_Win Array
        Doc_Win(iCt).Name = strFile
        Try
        '       Get Name for Item in Winow List
            curFile = My.Computer.FileSystem.GetFileInfo(Doc_Win(iCt).Name)
            strDocName = curFile.Name
            '       determine extension
            iFileType = iParseExtention(curFile.Extension)
        Catch Ex As Exception
        '       determine extension
            iFileType = 0
            strDocName = strFile
            MsgBox(Ex.Message)
        End Try

        ' The device comes from the extension when it is known, otherwise from the active
        ' terminal, otherwise 1. For example, a ".lxt" file gets LoadWhatEnum.SU, and an unknown
        ' extension with two terminals open copies ANSI_Win(iActiveCom).Device.
        If Doc_Win(iCt).NewDoc = True Then
            ' Add Doc Specific Info
            If iFileType > 0 Then
                Doc_Win(iCt).Device = iFileType
            Else
                If iComm_Ct > 0 Then
                    Doc_Win(iCt).Device = ANSI_Win(iActiveCom).Device
                Else
                    Doc_Win(iCt).Device = 1
                End If
            End If

            ' Device 3 maps to LMD_Device 10 and device 2 to 7; every other device value gets 1.
            If Doc_Win(iCt).Device = 3 Then
            '       it is M-Drive File
                Doc_Win(iCt).LMD_Device = 10
            ElseIf Doc_Win(iCt).Device = 2 Then
            '       it is LM-Drive File
                Doc_Win(iCt).LMD_Device = 7
            Else
                Doc_Win(iCt).LMD_Device = 1
            End If
            ' Windows cascade 10 pixels per open document: with iDoc_Ct = 3 the new window sits 20
            ' pixels right of and below Doc_Win(0).
            Doc_Win(iCt).Top = Doc_Win(0).Top + 10 * (iDoc_Ct - 1)
            Doc_Win(iCt).Left = Doc_Win(0).Left + 10 * (iDoc_Ct - 1)

#Region "            Set Width and keep Window inside Pgm. Form"
        Doc_Win(iCt).Width = Doc_Win(0).Width

        szClient = Me.ClientSize

        ' The room left is the client height minus the status strip, twice the menu height, the
        ' window's own Top, the toolbar and a 5-pixel margin. With client 600, strip 22, menu 24,
        ' Top 20 and toolbar 25 this gives 600 - 120 = 480, so a template height of 500 is cut to
        ' 480 and one of 400 is kept.
        iHeight = szClient.Height - (ssMDriveProgrammer.Height + (mnuMDrivePgmmr.Height * 2 + Doc_Win(iCt).Top + _
                                     tsGreenBar.Height + 5))
        If Doc_Win(0).Height > iHeight Then
            Doc_Win(iCt).Height = iHeight
        Else
            Doc_Win(iCt).Height = Doc_Win(0).Height
        End If
        End If

#End Region

#Region "        Setup New DOc Win"
        'Create new instance of NE child window
        '    Fill Windows()
        Windows(WindowCt).Pointer = iCt
        ' Type 1 marks a document entry; AddNewTermWin uses 2 for terminals.
        Windows(WindowCt).Type = 1
        ReDim Preserve NE(WindowCt)
        Windows(WindowCt).Name = strDocName

#Region "Place Editor in Document Window"

        ' Both arrays grow with Preserve so earlier editors and forms survive. CTLe(iCt) must
        ' already hold the editor control, because it is only added to the new frmEdit here.
        ReDim Preserve CTLe(iCt)
        ReDim Preserve NE(iCt)
        NE(iCt) = New frmEdit
        NE(iCt).Controls.Add(CTLe(iCt))
        NE(iCt).MdiParent = Me

        NE(iCt).Height = Doc_Win(iCt).Height

        ' A nonzero setting shows the full path in the title; otherwise the short file name is
        ' shown.
        If iVALNOTRATerm_Full_Name <> 0 Then
            NE(iCt).Text = Doc_Win(iCt).Name
        Else
            NE(iCt).Text = Windows(WindowCt).Name
        End If
        ' iActiveDoc is set before AddFile runs, because AddFile checks for duplicates against
        ' Doc_Win(iActiveDoc).
        iActiveDoc = iCt

#End Region

        '   display window with scroll bars, sizable, closable, etc...
        NE(iCt).Show()
        ' Lets the messages raised by Show run before the history, window list and menus are
        ' updated.
        System.Windows.Forms.Application.DoEvents()
#End Region

        '   Fill File History
        AddFile(iActiveDoc)

        '   Add to Window list
        AddWindowList()

        mnuFindComm.Enabled = True

        ' ActiveWindow is pointed at the new entry, so SaveFile and other code that branches on
        ' ActiveWindow.Type act on this document.
        ActiveWindow.Name = Windows(WindowCt).Name
        ActiveWindow.Pointer = iActiveDoc
        ActiveWindow.Type = 1
        ActiveWindow.WinPtr = WindowCt

        ' The simulator's labels and watch window are refreshed only when its menu item is checked
        ' and the form exists.
        If mnuSimulator.Checked = True Then
            If IsNothing(frmSimulator) = False Then
                NS = frmSimulator
                NS.Fill_Program_Labels()
                NS.FillWatchWindow()
                NS = Nothing
            End If
        End If

        Configure_Main_Menu(enuWindowType.TWDoc)

        ReturnFocusToEditor()

        Refresh()

        Catch ex As Exception
            ' Err.Description holds the message of the exception just caught.
            MDMsgBox(Err.Description, MsgBoxStyle.OkOnly, "", False, "")
        End Try

    End Sub

#End Region

#Region "Private Function iParseExtention(strExt) As Integer"

    ''' <summary>
    ''' Maps the four known extensions to LoadWhatEnum values. Any other string, including an empty
    ''' one, returns 0, which AddNewDocWin treats as unknown.
    ''' </summary>
    Private Function iParseExtention(ByVal strExt As String) As Integer
        Dim iFt As Integer = 0

        Select Case strExt
            Case ".mxt" : iFt = LoadWhatEnum.SEML
            Case ".axt" : iFt = LoadWhatEnum.Legacy
            Case ".ixt" : iFt = LoadWhatEnum.VELLENO
            Case ".lxt" : iFt = LoadWhatEnum.SU
        End Select

        iParseExtention = iFt

    End Function

#End Region

#Region "    Private Sub AddFile(iDCt As Integer)"

    ''' <summary>
    ''' Appends the document's name to strFile_History when history is enabled and the name is not
    ''' already there. The array is used from index 1, with iFile_History_Ct as its upper bound.
    ''' Both callers pass iActiveDoc, so the duplicate check and the added name refer to the same
    ''' document.
    ''' </summary>
    Private Sub AddFile(ByVal iDCt As Integer)
#Region "        Dim"
        Dim bAdd As Boolean
        Dim i As Integer
#End Region

        If iVALNOTRATerm_Rem_FileHistory Then
            bAdd = True
            If Not IsNothing(strFile_History) Then
                ' A Nothing array means the history is empty, so the name is added without
                ' scanning.
                For i = 1 To UBound(strFile_History)
                    If Doc_Win(iActiveDoc).Name = strFile_History(i) Then
                        bAdd = False
                        Exit For
                    End If
                Next i
            End If

            If bAdd = True Then
                iFile_History_Ct += 1
                ' Grows the array by one and keeps the old entries; with a count of 2 the name
                ' lands at index 3.
                ReDim Preserve strFile_History(iFile_History_Ct)
                strFile_History(iFile_History_Ct) = Doc_Win(iDCt).Name
            End If
        End If

    End Sub

#End Region

#Region "Private Sub mnuNewEditWin_MouseUp(sender As Object, e As EventArgs)"
    ''' <summary>
    ''' Handles every "new document" menu item and toolbar button. bNewWin and strNewFileName are
    ''' cleared before the dialog so values from an earlier call cannot carry over, and bLoaded
    ''' stays False until a confirmed document is set up.
    ''' </summary>
    Private Sub mnuNewEditWin_MouseUp(sender As Object, e As System.EventArgs) _
      Handles mnuNewEditWindow.MouseUp, mnuNewEditWin.MouseUp, mnuNew.MouseUp, tsbtnNew.Click
#Region "Dim"
        Dim drNew As DialogResult
#End Region

        bNewWin = False
        strNewFileName = ""

        drNew = frmNewDocument.ShowDialog(Me)

        bLoaded = False
        If drNew = System.Windows.Forms.DialogResult.OK Then
            ' A new window is built when one was requested or no frmEdit exists at the active
            ' slot; otherwise the current window is reused.
            If bNewWin = True Or IsNothing(NE(iActiveDoc)) Then
                Add_New_Document_Window()
            Else
                PutDocInCurDocWin(strNewFileName)
            End If
            Configure_Main_Menu(enuWindowType.TWDoc)
            bLoaded = True
        End If

    End Sub
#End Region

#Region "Private Sub LoadProgram(iDocNum, strFile, idx)"

    ''' <summary>
    ''' Replays a file into the active editor one line at a time through MakeLoad_Cmd. It works on
    ''' iActiveDoc, not on iDocNum. A missing file or empty name does nothing, and any exception is
    ''' shown in a message box.
    ''' </summary>
    Private Sub LoadProgram(ByVal iDocNum As Integer, ByVal strFile As String)

#Region "        Dim"
        Dim strCmd As String
        Dim iFld As Integer
        Dim curFile As System.IO.FileInfo
        Dim iLntyp As Integer
        Dim bIndnt As Boolean
        Dim bTabEn As Boolean
        Dim crEd As userctlEditor
        Dim rtbEditor As RichTextBoxEx
        Dim FileNums() As Integer
#End Region

        Try

            If strFile.Length > 0 Then
                If My.Computer.FileSystem.FileExists(strFile) Then

                    ' The extension is read from the active document's stored name, so callers set
                    ' Doc_Win(iActiveDoc).Name to the file first, as PutDocInCurDocWin does.
                    curFile = My.Computer.FileSystem.GetFileInfo(Doc_Win(iActiveDoc).Name)
                    '       determine extension
                    Select Case curFile.Extension
                        Case ".mxt" : iLntyp = LoadWhatEnum.SEML
                        Case ".axt" : iLntyp = LoadWhatEnum.Legacy
                        Case ".ixt"
                            ' For .ixt a device already set on the document is kept; VELLENO is
                            ' used only when the device is still 0.
                            If Doc_Win(iActiveDoc).Device = 0 Then
                                iLntyp = LoadWhatEnum.VELLENO
                            Else
                                iLntyp = Doc_Win(iActiveDoc).Device
                            End If
                        Case ".lxt" : iLntyp = LoadWhatEnum.SU
                        ' An unrecognised extension takes the device of the active terminal.
                        Case Else : iLntyp = ANSI_Win(iActiveCom).Device
                    End Select
                    Doc_Win(iActiveDoc).Device = iLntyp

                    ' Taken together, these branches leave the flag set only when the file is not
                    ' SU and strShow_SU_Warning_SU is shorter than 3 characters. For example, an
                    ' .lxt file always clears it.
                    If bSU_Warning = True Then
                        If iLntyp = LoadWhatEnum.SU And strShow_SU_Warning_SU.Length < 3 Then
                            bSU_Warning = False
                        ElseIf strShow_SU_Warning_SU.Length > 2 Then
                            bSU_Warning = False
                        End If
                    End If

                    crEd = CTLe(iActiveDoc)

                    crEd.iIndentLevel = 0

                    ' The auto-indent and tab settings are saved and switched off while lines are
                    ' fed in, then restored after the file is closed.
                    bIndnt = crEd.DOCView.AIndnt
                    bTabEn = crEd.DOCView.TabEn
                    crEd.DOCView.AIndnt = False
                    crEd.DOCView.TabEn = False
                    bPgmming(iActiveDoc) = False
                    bGlobal(iActiveDoc) = True
                    ' FreeFile returns an unused file number for the VB file I/O calls that
                    ' follow.
                    iFld = FreeFile()
                    FileOpen(iFld, strFile, OpenMode.Input, OpenAccess.Default)

                    '' FAST  LOAD
                    Do While Not EOF(iFld)
                        ' Line input from file
                        strCmd = LineInput(iFld)

                        Call MakeLoad_Cmd(strCmd, "", True, False)

                        rtbEditor = CTLe(iActiveDoc).rtbEditor
                        ' Undo history is cleared after each line, so the load itself cannot be
                        ' undone and the undo buffer does not grow with the file.
                        Do While rtbEditor.CanUndo
                            rtbEditor.ClearUndo()
                        Loop
                        rtbEditor = Nothing
                    Loop
                    ' FileClose takes an array of file numbers, so a one-element array is built
                    ' for this file.
                    ReDim FileNums(0)
                    FileNums(0) = iFld
                    FileClose(FileNums)
                    ' Modified is reset so the freshly loaded text does not count as an unsaved
                    ' change.
                    crEd.rtbEditor.Modified = False
                    crEd.DOCView.AIndnt = bIndnt
                    crEd.DOCView.TabEn = bTabEn
                    crEd = Nothing

                End If
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try

    End Sub

#End Region

#Region "Private Sub mnuNewTerminalWin_MouseUp(sender As Object, e As MouseEventArgs)"
    ''' <summary>
    ''' WindowCt and iComm_Ct are raised and both arrays grown before AddNewTermWin runs, because it
    ''' writes to Windows(WindowCt) and ANSI_Win(iCt). The new terminal starts from ANSI_Win(0)'s
    ''' settings, and WinPtr links it back to its Windows slot.
    ''' </summary>
    Private Sub mnuNewTerminalWin_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
       Handles mnuNewTermWindow.MouseUp, mnuNewTerminalWin.MouseUp

        WindowCt += 1
        ReDim Preserve Windows(WindowCt)
        Windows(WindowCt) = New ACTIVEWIN
        iComm_Ct += 1
        ReDim Preserve ANSI_Win(iComm_Ct)
        ANSI_Win(iComm_Ct) = New VELLENO_ANSI_WINDOW
        Fill_Ansi_with_Ansi0(ANSI_Win(iComm_Ct))

        ANSI_Win(iComm_Ct).Window.Name = strNextTerminalName()
        ANSI_Win(iComm_Ct).Window.NewDoc = True
        ANSI_Win(iComm_Ct).Window.WinPtr = WindowCt

        ANSI_Win(iComm_Ct).Window.State = System.Windows.Forms.FormWindowState.Normal

        AddNewTermWin(iComm_Ct, ANSI_Win(iComm_Ct).Window.Name)

    End Sub
#End Region

#Region "Private Function strNextTerminalName() As String"

    ''' <summary>
    ''' Returns the first name "Terminal" plus a number, counting up from iDoc_Ct + 1, that no
    ''' terminal in ANSI_Win 1..iComm_Ct already uses. With iDoc_Ct = 1 and a terminal named
    ''' Terminal2, the search tries Terminal2, finds it, and returns Terminal3.
    ''' </summary>
    Private Function strNextTerminalName() As String
        Dim bF As Boolean
        Dim i As Integer
        Dim iCom As Integer
        Dim strN As String = ""
        i = iDoc_Ct + 1 ' Start high
        Dim strResult As String = ""
        ' Find First Non-existing Terminal Name
        Do
            bF = True
            ' An empty format string gives the plain number, so 3 becomes "3".
            strN = "Terminal" & Format(i, "")
            For iCom = 1 To iComm_Ct
                If ANSI_Win(iCom).Window.Name = strN Then
                    ' A match moves to the next number and rescans every terminal, since a later
                    ' name may already be taken.
                    i += 1
                    bF = False
                    Exit For
                End If
            Next
        Loop While bF = False
        strResult = strN
        Return strResult
    End Function

#End Region


#Region "Private Sub AddNewTermWin(iCt As Integer, strName As String)"
    ''' <summary>
    ''' Creates the frmTerm child for ANSI_Win(iCt) and registers it at Windows(WindowCt), which the
    ''' caller must already have grown.
    ''' </summary>
    Private Sub AddNewTermWin(ByVal iCt As Integer, ByVal strName As String)

#Region "        Dim "
        Dim iHeight As Integer
#End Region

        If ANSI_Win(iCt).Window.NewDoc = True Then

            ' A new terminal first receives ANSI_Win(0)'s settings through Set_Term; the name is
            ' assigned again afterwards, so the window keeps the name passed in.
            Set_Term(ANSI_Win(iCt), ANSI_Win(0))
            ANSI_Win(iCt).Window.Name = strName
            ' Cascades from the copied position by 10 pixels per terminal: iCt = 3 moves the
            ' window 20 pixels right and down.
            ANSI_Win(iCt).Window.Top = ANSI_Win(iCt).Window.Top + _
                                       10 * (iCt - 1)
            ANSI_Win(iCt).Window.Left = ANSI_Win(iCt).Window.Left + _
                                        10 * (iCt - 1)
            ANSI_Win(iCt).Window.Width = ANSI_Win(0).Window.Width

            ' This section keeps the window inside the Editor Form
            Dim szClient As Size = Me.ClientSize

            ' Uses the same room calculation as AddNewDocWin. A window that does not fit is cut to
            ' iHeight; otherwise it takes the template height from ANSI_Win(0).
            iHeight = szClient.Height - (ssMDriveProgrammer.Height + _
                       (mnuMDrivePgmmr.Height * 2 + _
                        ANSI_Win(iCt).Window.Top + tsGreenBar.Height + 5))

            If ANSI_Win(iCt).Window.Height > iHeight Then
                ANSI_Win(iCt).Window.Height = iHeight
            Else
                ANSI_Win(iCt).Window.Height = ANSI_Win(0).Window.Height
            End If
        End If

        ' Type 2 marks a terminal entry in the window list.
        Windows(WindowCt).Type = 2
        Windows(WindowCt).Pointer = iCt
        Windows(WindowCt).Name = ANSI_Win(iCt).Window.Name

        ReDim Preserve NT(iCt)
        NT(iCt) = New frmTerm
        NT(iCt).MdiParent = Me
        NT(iCt).Text = Windows(WindowCt).Name

        NT(iCt).Height = ANSI_Win(iCt).Window.Height

        ' iActiveCom is set before Show, so code that runs while the form appears sees this
        ' terminal as active.
        iActiveCom = iCt

        NT(iCt).Show()

        ' Add to Window list
        AddWindowList()

        Configure_Main_Menu(enuWindowType.TWTerm)

    End Sub
#End Region

#Region "    Private Sub mnuOpen_MouseUp(sender As Object, e As EventArgs)"
    ''' <summary>
    ''' Opens a program file chosen in the file dialog. Loading is refused while the simulator runs
    ''' a program in the active editor.
    ''' </summary>
    Private Sub mnuOpen_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpen.Click, tsbtnOpen.Click
#Region "        Dim"
        Dim DidItWork As System.Windows.Forms.DialogResult
        Dim curFile As System.IO.FileInfo
#End Region

        If mnuSimulator.Checked = True Then
            If CTLe(iActiveDoc).bPgmRunning = True Then
                MDMsgBox("Simulator is Running!" & vbCrLf & _
                   "Stop Simulation, then Load new Program", _
                   MsgBoxStyle.Exclamation, "Simulator Running", False, "")
                Exit Sub
            End If
        End If

        SetupDialog(ofdEditor, LoadWhatEnum.Program, "")

        With ofdEditor
            .InitialDirectory = strUser_Dir

            ' With RestoreDirectory False, the working directory stays in the folder the user
            ' picked.
            .RestoreDirectory = False

            ' Display the file dialog.
            DidItWork = .ShowDialog

            If DidItWork = System.Windows.Forms.DialogResult.Cancel Then
                ' There was an error reading the disk file
                ' or the operator clicked Cancel.
                Exit Sub
            Else
                ' Any result other than Cancel goes on, and the file must still exist on disk
                ' before anything changes.
                Application.DoEvents()

                If .FileName.Length > 0 Then
                    If My.Computer.FileSystem.FileExists((.FileName)) Then

                        curFile = My.Computer.FileSystem.GetFileInfo(.FileName)
                        strLastDirectory = curFile.DirectoryName
                        strUser_Dir = curFile.DirectoryName
                        ' Slot 0 serves as the template in AddNewDocWin, so with iActiveDoc at 0
                        ' there is no editor to reuse and a new window is built from
                        ' strNewFileName.
                        If iActiveDoc = 0 Then
                            ' Make New VALNOTRAPosition File for each opened File
                            ' This allows tracking each File Open
                            strNewFileName = .FileName
                            Add_New_Document_Window()

                        Else
                            PutDocInCurDocWin(.FileName)
                            ' The caret goes to the start of the loaded text, overriding the end
                            ' position that PutDocInCurDocWin left.
                            CTLe(iActiveDoc).rtbEditor.SelectionStart = 0
                            CTLe(iActiveDoc).rtbEditor.SelectionLength = 0
                            ' Add Load File to File history()
                            ReDim CTLe(iActiveDoc).BP(0)
                            AddFile(iActiveDoc)
                            AddWindowList()
                            Fill_FileHistory()
                        End If

                    End If
                End If
            End If
        End With

    End Sub
#End Region

#Region "    Private Sub PutDocInCurDocWin(strFile As String)"
    ''' <summary>
    ''' Replaces the active editor's contents with strFile while keeping the window. It offers to
    ''' save unsaved changes, renames the window-list entry, resets the watch list, then reloads
    ''' through LoadProgram.
    ''' </summary>
    Private Sub PutDocInCurDocWin(ByVal strFile As String)

#Region "Dim"
        Dim strOrig As String
        Dim curFile As System.IO.FileInfo
        Dim rtbEditor As RichTextBoxEx
        Dim NS As frmSimulator
#End Region

        rtbEditor = CTLe(iActiveDoc).rtbEditor

        ' The save prompt runs before Name is overwritten, so it refers to the old file.
        If Doc_Win(iActiveDoc).Changed = True Then
            QuerySaveEdit(iActiveDoc, Doc_Win(iActiveDoc).Name)
        End If
        ' The old title's file name, under which the window list holds the window, is kept so the entry can be renamed.
        strOrig = NE(iActiveDoc).strFindName()

        Doc_Win(iActiveDoc).Name = strFile
        curFile = My.Computer.FileSystem.GetFileInfo(Doc_Win(iActiveDoc).Name)
        ' The watch list is reset to an empty count with a one-element array.
        Doc_Win(iActiveDoc).WatchCt = 0
        ReDim Doc_Win(iActiveDoc).WatchList(0)

        ' The entry is renamed when the new file's name differs from the old one, in both title modes.
        If strOrig <> curFile.Name Then
            Rename_Windows_Item(strOrig, curFile.Name)
            Rename_WindowList_Item(strOrig, curFile.Name)
            System.Windows.Forms.Application.DoEvents()
        End If
        If iVALNOTRATerm_Full_Name <> 0 Then
            NE(iActiveDoc).Text = Doc_Win(iActiveDoc).Name
        Else
            NE(iActiveDoc).Text = curFile.Name
        End If
        ' The editor is emptied and ProgUV reset, with its count at 0, so nothing from the
        ' previous file remains before loading.
        rtbEditor.Text = ""
        ReDim CTLe(iActiveDoc).ProgUV(0)
        CTLe(iActiveDoc).iProgUV_Ct = 0
        bPgmming(iActiveDoc) = False
        bGlobal(iActiveDoc) = False


        LoadProgram(iActiveDoc, strFile)
        ' Places the caret after the last loaded character.
        rtbEditor.SelectionStart = rtbEditor.Text.Length

        rtbEditor.Modified = False

        ' The active window is found by short file name, the same key the rename above used.
        ActiveWindow = FindWindow(curFile.Name)
        rtbEditor = Nothing

        ' The simulator's watch window is refreshed because WatchList was just emptied.
        If mnuSimulator.Checked = True Then
            NS = frmSimulator
            NS.FillWatchWindow()
            NS = Nothing
        End If

    End Sub

#End Region

#Region "mnuExit_MouseUp"
    Private Sub mnuExit_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click

        Me.Close()

    End Sub
#End Region

#Region "Private Sub mnuAbout_MouseUp(sender As Object, e As EventArgs)"

    Private Sub mnuAbout_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.MouseUp
        frmAbout.ShowDialog(Me)
    End Sub

#End Region

#Region "Friend Sub SaveFile()"
    ''' <summary>
    ''' Saves the active window to disk. A document is saved as plain text; a terminal saves its
    ''' selection, or its whole screen, to strCOMM_FileName. Any existing target is backed up first.
    ''' </summary>
    Friend Sub SaveFile()
#Region "Dim"
        Dim curFile As System.IO.FileInfo
        Dim strLastFile As String
        Dim strFileData As String
#End Region

        If ActiveWindow.Type = enuWindowGet.Doc Then
            curFile = My.Computer.FileSystem.GetFileInfo(Doc_Win(iActiveDoc).Name)
            strLastFile = curFile.Extension
            ' A name with an extension is taken as a named file; otherwise drGet_File is asked for
            ' one, and the save happens only on Yes.
            If strLastFile.Length > 0 Then
                ' If old file, Save it first top Backup file
                If curFile.Exists Then
                    Backup_File(Doc_Win(iActiveDoc).Name)
                End If
                CTLe(iActiveDoc).rtbEditor.SaveFile(Doc_Win(iActiveDoc).Name, _
                      RichTextBoxStreamType.PlainText)
                CTLe(iActiveDoc).rtbEditor.Modified = False
            Else
                If drGet_File(1, 5, Doc_Win(iActiveDoc).Name) = System.Windows.Forms.DialogResult.Yes Then
                    CTLe(iActiveDoc).rtbEditor.SaveFile(Doc_Win(iActiveDoc).Name, _
                          RichTextBoxStreamType.PlainText)
                    CTLe(iActiveDoc).rtbEditor.Modified = False
                End If
            End If
        ElseIf ActiveWindow.Type = enuWindowGet.Term Then
            ' Without a stored terminal file name, one is built in strUser_Dir from the terminal's
            ' name, such as Terminal3.txt, and is kept for later saves.
            If strCOMM_FileName.Length > 0 Then
                curFile = My.Computer.FileSystem.GetFileInfo(strCOMM_FileName)
                strLastFile = curFile.Extension
                If strLastFile.Length > 0 Then
                    ' If old file, Save it first top Backup file
                    If curFile.Exists Then
                        Backup_File(strCOMM_FileName)
                    End If
                End If
            Else
                strCOMM_FileName = Path.Combine(strUser_Dir, ANSI_Win(iActiveCom).Window.Name & ".txt")
            End If
            strFileData = ""
            With NT(iActiveCom).CTLt.vellenoComm
                ' A selection saves just that text; otherwise the whole screen is selected and
                ' taken.
                If .SelLength > 0 Then
                    strFileData = .SelText
                Else
                    ' Do Whole Screen
                    .SelStart = 0
                    .SelLength = .ctlText.Length
                    strFileData = .SelText
                End If
                ' After the text is captured, the selection is cleared and the caret moved to the
                ' end.
                .SelLength = 0
                .SelStart = .ctlText.Length

                strFileData = strParseCopy(strFileData)
                ' Empty text after strParseCopy writes nothing, leaving any earlier file
                ' untouched; otherwise File.Create overwrites the target with the UTF-8 bytes.
                If strFileData.Length > 0 Then
                    Dim fs As FileStream = File.Create(strCOMM_FileName)
                    Dim bArray As Byte() = New UTF8Encoding(True).GetBytes(strFileData)
                    fs.Write(bArray, 0, bArray.Length)
                    fs.Close()
                End If

            End With
        End If

    End Sub
#End Region

#Region "Private Sub mnuSave_MouseUp(sender As Object, e As EventArgs)"
    ''' <summary>
    ''' Save menu item and toolbar button both go through SaveFile, which decides by
    ''' ActiveWindow.Type.
    ''' </summary>
    Private Sub mnuSave_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSave.Click, tsbtnSave.Click
        SaveFile()
    End Sub
#End Region

End Class

#End Region
