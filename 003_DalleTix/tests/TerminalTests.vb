Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix
Imports DalleTix.My

'Terminal jobs from the start of frmDalleTix against the stand-in drive (stubs/mdrive.py through socat on
'./COM7 of the program's folder, the same drive on TCP 127.0.0.1:503); a timer answers the dialogs.
'Needs LD_PRELOAD=build/ptyshim.so for Mono's SerialPort on the pty.
Public Class TerminalTests
    Implements IDisposable
    ''' <summary>
    ''' Scratch folder for files the tests write and for answers to file dialogs; each instance
    ''' empties it, and the settings file points LastDirectory at it.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "dalletix_term")
    ''' <summary>
    ''' The settings file, the COM7 link and the stub path are all resolved from the folder of the
    ''' program under test.
    ''' </summary>
    Private Shared ReadOnly appDir As String = Path.GetDirectoryName(GetType(frmDalleTix).Assembly.Location)
    ''' <summary>
    ''' Texts of message boxes the watcher dismissed, plus any exception it caught, in order; tests
    ''' assert on this list.
    ''' </summary>
    Friend ReadOnly msgs As New List(Of String)
    Private ReadOnly seen As New List(Of String)        'types of the dialogs that showed
    ''' <summary>
    ''' The watcher reads act on every pass, so an answer may replace or clear it from inside its
    ''' own call.
    ''' </summary>
    Friend act As Action(Of Form)                        'answers any other dialog
    Private strFileAnswer As String = ""                 'typed into the next file dialog
    ''' <summary>
    ''' Shared so that StartDrive, Signal and StopDrive all act on one socat process; each
    ''' StartDrive overwrites it.
    ''' </summary>
    Private Shared socat As Process
    Friend F As frmDalleTix
    ''' <summary>
    ''' Guards against reentry: a modal box opened by an answer pumps messages and the timer ticks
    ''' again, but such a nested dialog is left alone until the answer returns, which is why some
    ''' answers post their clicks with BeginInvoke.
    ''' </summary>
    Private bBusy As Boolean
    ''' <summary>
    ''' Polls the open forms every 50 ms on the UI thread; it only ticks while messages are pumped,
    ''' as in Wait or in a modal dialog's loop.
    ''' </summary>
    Private WithEvents watcher As New Timer With {.Interval = 50}
    ''' <summary>
    ''' Flags for reflecting into protected and private members of controls and dialog internals.
    ''' </summary>
    Private Const NP As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub New()
        ' Deleting and recreating the folder means files such as Terminal1.txt or cap.txt can only
        ' come from the current test.
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        ' Resets the program's module-level state, which outlives a closed main window within the
        ' test process.
        bDisposing = False : iActiveDoc = 0 : iActiveCom = 0 : strCOMM_FileName = ""
        watcher.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the main window should dispose it; the assert catches a close that did not go
        ' through.
        If F IsNot Nothing AndAlso Not F.IsDisposed Then F.Close()
        Assert.True(F Is Nothing OrElse F.IsDisposed)
        watcher.Dispose()
        ' The drive is stopped last, after the window that talks to it has closed.
        StopDrive()
    End Sub

    Private Sub watcher_Tick(sender As Object, e As EventArgs) Handles watcher.Tick
        If bBusy Then Exit Sub
        bBusy = True
        Try
        ' The list is copied first, because answering a dialog can close it and change
        ' Application.OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' Hidden forms and the main, terminal and editor windows are not dialogs and are
            ' skipped.
            If Not f.Visible Or TypeOf f Is frmDalleTix Or TypeOf f Is frmTerm Or TypeOf f Is frmEdit Then Continue For
            ' Each dialog type is recorded once, so a test can assert that a dialog never
            ' appeared.
            If Not seen.Contains(f.GetType().Name) Then seen.Add(f.GetType().Name)
            ' The program's message boxes are logged by their text and dismissed with OK.
            If TypeOf f Is frmMDMsgBox Then
                msgs.Add(CType(f, frmMDMsgBox).lblMsg.Text)
                CType(f, frmMDMsgBox).btnOK.PerformClick()
            ElseIf f.GetType().Name = "DialogForm" Then
                ' A form of type DialogForm keeps its dialog in the private field owner; for a
                ' FileDialog the file name box is filled with strFileAnswer before the dialog is
                ' accepted, and other dialogs are accepted as they are.
                Dim dlg As Object = f.GetType().GetField("owner", NP).GetValue(f)
                If TypeOf dlg Is FileDialog Then GetType(FileDialog).GetField("fileNameComboBox", NP).GetValue(dlg).Text = strFileAnswer
                CType(f.AcceptButton, Button).PerformClick()
            ElseIf act IsNot Nothing Then
                ' Any other dialog goes to the test's answer; while act is Nothing the dialog
                ' stays open.
                act(f)
            End If
        Next
        Catch ex As Exception
            ' An exception from an answer is recorded rather than raised, so it shows up as an
            ' unexpected entry in msgs; bBusy is still cleared afterwards.
            msgs.Add("Watcher: " & ex.Message)
        End Try
        bBusy = False
    End Sub

    'The stand-in drive at its baud rate, on ./COM7 beside the program and on TCP 127.0.0.1:503
    Friend Shared Sub StartDrive(Optional baud As Integer = 9600)
        ' mdrive.py is looked for under stubs, three folders above the program's folder.
        Dim stub = Path.GetFullPath(Path.Combine(appDir, "../../../stubs/mdrive.py"))
        ' Removing an old link means the wait below only passes once this socat has created the
        ' link again.
        File.Delete(Path.Combine(appDir, "COM7"))
        ' socat creates a pty linked as COM7 in appDir and runs the stub on it at the given baud,
        ' with a TCP listener as well; standard error is redirected so the listening message can
        ' be watched for.
        socat = Process.Start(New ProcessStartInfo("socat", "pty,link=COM7,raw,echo=0 EXEC:""python3 " & stub & " --tty COM7 --baud " & baud & " --tcp 127.0.0.1""") With {.UseShellExecute = False, .WorkingDirectory = appDir, .RedirectStandardError = True})
        Dim bListening As Boolean       'port 503 may be another run's stand-in's for a while
        ' The handler runs on another thread and only ever sets the flag, never clears it.
        AddHandler socat.ErrorDataReceived, Sub(o, e) bListening = bListening OrElse (e.Data & "").Contains("listening")
        socat.BeginErrorReadLine()
        ' Allows up to 300000 ms, five minutes, for both the link and the listening line; Wait
        ' keeps pumping messages while it polls.
        Assert.True(Wait(Function() File.Exists(Path.Combine(appDir, "COM7")) And bListening, 300000))
    End Sub

    Friend Shared Sub Signal(sig As String)
        ' Sends the signal to socat through kill and waits for kill to finish; tests use STOP to
        ' freeze it.
        Process.Start("kill", "-" & sig & " " & socat.Id).WaitForExit()
    End Sub

    Friend Shared Sub StopDrive()
        If socat Is Nothing OrElse socat.HasExited Then Exit Sub
        ' A process frozen with STOP does not act on TERM until it is continued, so without CONT
        ' the WaitForExit below could hang.
        Signal("CONT")
        Signal("TERM")
        socat.WaitForExit()
    End Sub

    Friend Shared Function Wait(cond As Func(Of Boolean), Optional ms As Integer = 5000) As Boolean
        Dim sw = Stopwatch.StartNew()
        ' Polls cond about every 5 ms, pumping the message loop each time so the watcher and the
        ' program's events keep running; returns False once ms has passed without cond holding.
        Do Until cond()
            If sw.ElapsedMilliseconds > ms Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return True
    End Function

    'Writes the settings file with terminals (attributes of Comm_1..n; the template Comm_0 is on COM7) and
    'programs, then starts the main window
    Friend Sub Start(terms() As String, ParamArray docs() As String)
        ' When terms is Nothing the settings file is not written, so the window reopens from the
        ' file already there; an empty array writes a file with no terminals.
        Dim bWrite = terms IsNot Nothing
        terms = If(terms, {})
        ' Each terms entry is pasted verbatim as attribute text, so one entry can carry several
        ' attributes or references such as &#9;; for one entry Port=""7"" and one doc p1, the
        ' result has CommCt=""1"" DocCt=""1"", Comm_1 with that text, and Doc_1 named p1.
        Dim x = "<VALNOTRA_Terminal><Setup CommCt=""" & terms.Length & """ DocCt=""" & docs.Length & """ LastDirectory=""" & dir & """/><Comm_0 Port=""7""/>" &
                String.Concat(terms.Select(Function(t, i) "<Comm_" & (i + 1) & " " & t & "/>")) &
                String.Concat(docs.Select(Function(d, i) "<Doc_" & (i + 1) & " Name=""" & d & """/>")) & "</VALNOTRA_Terminal>"
        If bWrite Then File.WriteAllText(Path.Combine(appDir, "DalleTix.ltmx"), x)
        ' The MyProject.Forms default instance is created anew once the previous one has been
        ' closed and disposed.
        F = MyProject.Forms.frmDalleTix
        F.Show()
        ' One DoEvents lets the messages from showing the window be handled before the test acts.
        Application.DoEvents()
    End Sub

    'Raises an event as the user would (On<Event> is protected)
    Private Sub Raise(o As Object, strOn As String, e As EventArgs)
        ' Calling the protected On<Event> method runs the handlers attached to the control, just
        ' as a real event would.
        o.GetType().GetMethod(strOn, NP).Invoke(o, {e})
    End Sub

    'A mouse click on a menu item or button (these handlers answer MouseUp)
    Friend Sub Click(o As Object, Optional button As MouseButtons = MouseButtons.Left)
        ' A single click at 0,0 with the left button unless another is given, as when
        ' right-clicking a function key.
        Raise(o, "OnMouseUp", New MouseEventArgs(button, 1, 0, 0, 0))
    End Sub

    'Types into the terminal's screen, key by key
    Private Sub Type(iCom As Integer, s As String)
        For Each c In s
            ' Each character is a separate KeyPress on the screen box, so the terminal handles the
            ' input as it would keyboard input; vbCr ends a command.
            Raise(NT(iCom).CTLt.vellenoComm.rtbScreen, "OnKeyPress", New KeyPressEventArgs(c))
        Next
    End Sub

    'Types a command and waits for the drive's prompt on the screen
    Friend Function Cmd(iCom As Integer, s As String) As String
        ' Remembers where the new text starts, so only this command's echo and reply are returned.
        Dim iStart = NT(iCom).CTLt.vellenoComm.ctlText.Length
        Type(iCom, s & vbCr)
        ' Done once the text has grown past the echoed command and ends with the prompt > or the
        ' error mark ?; after 2000 ms whatever arrived is returned, which the baud test expects to
        ' be empty.
        Wait(Function() NT(iCom).CTLt.vellenoComm.ctlText.Length > iStart + s.Length AndAlso "?>".Contains(NT(iCom).CTLt.vellenoComm.ctlText.Last), 2000)
        Return NT(iCom).CTLt.vellenoComm.ctlText.Substring(iStart)
    End Function

    <Fact>
    Public Sub NewTerminalTalksToTheDriveAndReopens()
        StartDrive()
        ' An empty terms array writes a settings file with no terminals, so the menu creates
        ' Terminal1.
        Start({})
        Click(F.mnuNewTerminalWin)
        Assert.Equal(1, iComm_Ct)
        Assert.Equal("Terminal1", NT(1).Text)
        Assert.Equal("PR VR" & vbLf & "1.000" & vbLf & ">", Cmd(1, "PR VR"))
        Assert.Equal("A=5000" & vbLf & ">", Cmd(1, "A=5000"))
        Assert.Equal("pr a" & vbLf & "5000" & vbLf & ">", Cmd(1, "pr a"))
        Assert.Equal("nonsense" & vbLf & "?", Cmd(1, "nonsense"))
        Click(F.mnuNewTermWindow)
        Assert.Equal("Terminal2", NT(2).Text)
        NT(2).Close()
        Assert.Equal(1, iComm_Ct)
        F.Close()
        ' Start(Nothing) keeps the settings the program saved on closing, so the reopened window
        ' has to restore and reconnect Terminal1 from them, and the drive still holds A=5000.
        Start(Nothing)
        Assert.Equal(1, iComm_Ct)
        Assert.True(ANSI_Win(1).Connected)
        Assert.Equal("pr a" & vbLf & "5000" & vbLf & ">", Cmd(1, "pr a"))
    End Sub

    'Preferences > Terminal Settings with one change made in its dialog
    Private Sub TerminalSettings(change As Action(Of Form))
        act = Sub(d)
                  change(d)
                  CType(d.AcceptButton, Button).PerformClick()
              End Sub
        Click(F.tsmTerminal)
    End Sub

    <Fact>
    Public Sub TerminalSettingsChangeTheBaudAndEthernetTalksOverTCP()
        StartDrive()
        Start({"Port=""7"""})
        ' Controls.Find searches the settings dialog's children recursively by name; at 19200
        ' against a drive at 9600 the port stays open, but Cmd gets no text back before its
        ' timeout.
        TerminalSettings(Sub(d) CType(d.Controls.Find("cboBaud", True)(0), ComboBox).SelectedItem = "19200")
        Assert.Equal("COM7 19200,N,8,1 connected", NT(1).CTLt.lblStatus.Text)
        Assert.Equal("", Cmd(1, "PR VR"))
        TerminalSettings(Sub(d) CType(d.Controls.Find("ckbTCP", True)(0), CheckBox).Checked = True)
        Assert.Equal("127.0.0.1:503 connected", NT(1).CTLt.lblStatus.Text)
        Assert.Equal("PR VR" & vbLf & "1.000" & vbLf & ">", Cmd(1, "PR VR"))
    End Sub

    <Fact>
    Public Sub ClearCopyAndSaveTheTerminalText()
        StartDrive()
        Start({"Port=""7"""})
        Cmd(1, "PR VR")
        ' Clearing empties the screen text, so the selection below starts at PR T.
        F.tsbtnClearTerminal.PerformClick()
        Assert.Equal("", NT(1).CTLt.vellenoComm.ctlText)
        Cmd(1, "PR T")
        ' Seven characters are PR T (4), the newline (1) and 25 (2); the clipboard gives the
        ' newline back as vbCrLf.
        NT(1).CTLt.vellenoComm.SelStart = 0
        NT(1).CTLt.vellenoComm.SelLength = 7
        F.copy.PerformClick()
        Assert.Equal("PR T" & vbCrLf & "25", Clipboard.GetText())
        NT(1).CTLt.vellenoComm.SelLength = 0
        ' With nothing selected, the whole screen is saved in dir as Terminal1.txt, with its line
        ' ends as vbCrLf.
        F.mnuSave.PerformClick()
        Assert.Equal("PR T" & vbCrLf & "25" & vbCrLf & ">", File.ReadAllText(Path.Combine(dir, "Terminal1.txt")))
    End Sub

    <Fact>
    Public Sub CaptureWritesWhatComesInUntilPausedOrStopped()
        StartDrive()
        Start({"Port=""7"""})
        ' The watcher types this path into the capture's file dialog.
        strFileAnswer = Path.Combine(dir, "cap.txt")
        Click(F.mnuCapture)
        Assert.True(F.mnuStopCapture.Available And Not F.mnuCapture.Available)
        Cmd(1, "PR VR")
        ' Pausing relabels the item and keeps PR A out of the file; resuming lets PR T in, and PR
        ' MV after the stop is not written.
        Click(F.mnuPauseCapture)
        Assert.Equal("Resume Capture", F.mnuPauseCapture.Text)
        Cmd(1, "PR A")
        Click(F.mnuPauseCapture)
        Cmd(1, "PR T")
        Click(F.mnuStopCapture)
        Cmd(1, "PR MV")
        Assert.True(F.mnuCapture.Available And Not F.mnuStopCapture.Available)
        ' The file holds only what arrived while capture ran unpaused: PR VR and PR T with their
        ' replies, each line ending in vbCrLf.
        Assert.Equal("PR VR" & vbCrLf & "1.000" & vbCrLf & ">PR T" & vbCrLf & "25" & vbCrLf & ">", File.ReadAllText(strFileAnswer))
    End Sub

    <Fact>
    Public Sub FunctionKeysAreEditedInGroupsAndSendTheirContents()
        StartDrive()
        ' Builds attributes F1 to F20, each holding caption, tab (&#9;) and contents; F12 gets
        ' caption Temp with contents PR T^M, and the others are empty.
        Dim keys = String.Concat(Enumerable.Range(1, 20).Select(Function(k) " F" & k & "=""" & If(k = 12, "Temp&#9;PR T^M", "&#9;") & """"))
        Start({"Port=""7"" FGroupCt=""2"" FGrpName0=""Main"" FGrpName1=""Moves""" & keys})
        Dim strTree As String = ""
        act = Sub(d)
                  Dim k As frmFuncKeys = d
                  k.txtF0Caption.Text = "Ver"
                  k.txtF0Contents.Text = "PR VR"
                  ' With the caret after PR VR, the cr item inserts ^M there, giving PR VR^M as
                  ' asserted below.
                  k.txtF0Contents.Select(5, 0)
                  Raise(k.mnuContents, "OnItemClicked", New ToolStripItemClickedEventArgs(k.cr))
                  k.txtF1Contents.Text = "AB"
                  k.txtF1Contents.Select(2, 0)
                  ' With the caret after AB, the cksum item appends ChrW(253), as asserted below.
                  Raise(k.mnuContents, "OnItemClicked", New ToolStripItemClickedEventArgs(k.cksum))
                  Click(k.btnGroup)
                  Raise(k.lblMore, "OnClick", EventArgs.Empty)
                  strTree = k.tvwFunctionGroups.Nodes(0).Text
                  ' The right click on the selected node of the group tree runs the tree's
                  ' handler; afterwards FuncGrp is 2 and button 2 shows Temp.
                  k.tvwFunctionGroups.SelectedNode = k.tvwFunctionGroups.Nodes(0).Nodes(1).Nodes(1)
                  Raise(k.tvwFunctionGroups, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
                  k.txtF2Caption.Text = "?"
                  k.GetType().GetMethod("cpycnt_MouseUp", NP).Invoke(k, {k.cpyfunckey, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                  k.btnDone.PerformClick()
              End Sub
        ' Right-clicking a function key opens frmFuncKeys, which act answers; the click returns
        ' only after the dialog has closed, so strTree is set by then.
        Click(NT(1).CTLt.btnFunc(0), MouseButtons.Right)
        Assert.Equal("Terminal1", strTree)
        With ANSI_Win(1)
            Assert.Equal("PR VR^M", .FuncKey(0).Data)
            Assert.Equal("AB" & ChrW(253), .FuncKey(1).Data)
            Assert.Equal(2, .FuncGrp)
            Assert.Equal({"Temp", "PR T^M"}, {.FuncKey(12).Caption, .FuncKey(12).Data})
        End With
        Assert.Equal("Temp", NT(1).CTLt.btnFunc(2).Text)
        ' A left click sends the key's contents, so PR T reaches the drive and its reply appears.
        Click(NT(1).CTLt.btnFunc(2))
        Assert.True(Wait(Function() NT(1).CTLt.vellenoComm.ctlText.EndsWith("PR T" & vbLf & "25" & vbLf & ">")))
    End Sub

    <Fact>
    Public Sub FunctionKeysCopyAnEmptyFieldAndReportAStoredKeyWithNoSeparator()
        StartDrive()
        ' F1 holds a caption and contents split by a tab; F2 has no tab, and the dialog reports
        ' this as a corrupt settings file.
        Start({"Port=""7"" F1=""Ver&#9;PR VR"" F2=""PR VR"""})
        act = Sub(d)
                  Dim k As frmFuncKeys = d
                  ' Cleared so that the watcher does not hand frmFuncKeys to this answer again on
                  ' later ticks.
                  act = Nothing
                  k.BeginInvoke(Sub()                   'from the message loop, so that its message box gets answered
                                    k.txtF0Caption.Text = ""
                                    ' Each step runs in its own Try, so an exception from copying
                                    ' the empty caption is recorded and the lblMore step still
                                    ' runs.
                                    For Each A As Action In {Sub() k.copyCap.PerformClick(), Sub() Raise(k.lblMore, "OnClick", EventArgs.Empty)}
                                        Try
                                            A()
                                        Catch ex As Exception
                                            msgs.Add(ex.GetBaseException.Message)
                                        End Try
                                    Next
                                    k.btnDone.PerformClick()
                                End Sub)
              End Sub
        Click(NT(1).CTLt.btnFunc(0), MouseButtons.Right)
        Assert.True(Wait(Function() msgs.Count > 0))
        ' Only the corrupt-file message is expected; copying the empty caption must raise nothing
        ' and show nothing.
        Assert.Equal({"""DalleTix.ltmx"" is Corrupt!" & vbCrLf & "Please try again."}, msgs)
    End Sub

    <Fact>
    Public Sub DownloadSendsAProgramAndUploadBringsItBack()
        StartDrive()
        Dim p1 = Path.Combine(dir, "p1.mxt"), p2 = Path.Combine(dir, "p2.mxt"), bad = Path.Combine(dir, "bad.mxt")
        ' p1 has a trailing comment and an indented line, and the drive's listing below shows both
        ' trimmed; p2 starts empty and receives the upload.
        File.WriteAllLines(p1, {"PG 100 ' start", "  MA 1000", "E", "PG"})
        File.WriteAllText(p2, "")
        File.WriteAllLines(bad, {"XX"})
        Start({"Port=""7"""}, p1, p2)
        CTLe(1).rtbEditor.Focus()
        ' The first Download item sends the program in the focused editor, which holds p1.
        F.mnuDownload.DropDownItems(0).PerformClick()
        Assert.Equal("L" & vbLf & "PG 100" & vbLf & "MA 1000" & vbLf & "E" & vbLf & "PG" & vbLf & ">", Cmd(1, "L"))
        CTLe(2).rtbEditor.Focus()
        F.mnuUpload.DropDownItems(0).PerformClick()
        ' The last entry of Lines is empty because the uploaded text ends with a newline.
        Assert.Equal({"PG 100", "MA 1000", "E", "PG", ""}, CTLe(2).rtbEditor.Lines)
        NT(1).CTLt.vellenoComm.rtbScreen.Focus()
        strFileAnswer = Path.Combine(dir, "up.txt")
        ' The last Upload item, used with the terminal focused, writes the program to the file
        ' named in the file dialog.
        F.mnuUpload.DropDownItems(F.mnuUpload.DropDownItems.Count - 1).PerformClick()
        Assert.Equal({"PG 100", "MA 1000", "E", "PG"}, File.ReadAllLines(strFileAnswer))
        strFileAnswer = bad
        F.mnuDownload.DropDownItems(F.mnuDownload.DropDownItems.Count - 1).PerformClick()
        ' bad.mxt holds the single line XX; the drive rejects it, and the download reports the
        ' refused line by its number.
        Assert.Equal({"The drive refused line 1: XX"}, msgs)
    End Sub

    <Fact>
    Public Sub FindCommSettingsFindsThePortAndBaudTheDriveAnswersAt()
        StartDrive(19200)
        Start({"Port=""1"""})
        ' The watcher calls act repeatedly while the search dialog is open; it closes the dialog
        ' only once btnClose is enabled.
        act = Sub(d)
                  If CType(d, frmFindCommSetting).btnClose.Enabled Then CType(d, frmFindCommSetting).btnClose.PerformClick()
              End Sub
        F.mnuFindComm.PerformClick()
        ' The terminal started on port 1, but the drive runs at 19200 on COM7, so the search has
        ' to change both.
        Assert.Equal({7, "19200,N,8,1"}, {ANSI_Win(1).Port, ANSI_Win(1).Settings})
        Assert.True(ANSI_Win(1).Connected)
        Assert.False(F.mnuFindComm.Checked)
    End Sub

    <Fact>
    Public Sub FirmwareCheckTheLockedGateAndTheUpgradeBehindIt()
        StartDrive()
        Start({"Port=""7"""})
        ' This file carries the expected name prefix; the empty MDI_2 file offered first is
        ' refused by name, as the message below shows.
        File.WriteAllLines(Path.Combine(dir, "LMDxM_2.VALNOTRA"), {"S0080000322E30303007", "S1131000000102030405060708090A0B0C0D0E0F64", "S9030000FC"})
        strFileAnswer = Path.Combine(dir, "MDI_2.VALNOTRA")
        File.WriteAllText(strFileAnswer, "")
        Click(F.mnuUpgrade)
        Assert.Equal("Incorrect File Selected!" & vbCr & "Select ""LMDxM~~~~.VALNOTRA"" and try again.", msgs.Last)
        strFileAnswer = Path.Combine(dir, "LMDxM_2.VALNOTRA")
        Dim bTried As Boolean
        act = Sub(d)
                  Dim u = TryCast(d, frmUnlock)
                  ' The first unlock prompt gets code 1234, with OK posted through BeginInvoke so
                  ' the watcher can answer the box that follows; once msgs holds two entries (the
                  ' wrong file and the invalid code), the next prompt is cancelled.
                  If u IsNot Nothing And Not bTried Then
                      bTried = True
                      u.txtCode.Text = "1234"
                      u.BeginInvoke(New MethodInvoker(AddressOf u.btnOK.PerformClick))
                  ElseIf u IsNot Nothing And msgs.Count = 2 Then
                      u.btnCancel.PerformClick()
                  End If
              End Sub
        Click(F.mnuUpgrade)
        Assert.Equal("Invalid unlock code.", msgs.Last)
        ' The wrong code kept the upgrade dialog from opening.
        Assert.DoesNotContain("frmUpgrade", seen)
        'Behind the gate
        Assert.Equal(DialogResult.OK, MyProject.Forms.frmUpgrade.ShowDialog(F))
        ' After the upgrade the drive's version reply is 2.000 instead of 1.000.
        Assert.Equal("PR VR" & vbLf & "2.000" & vbLf & ">", Cmd(1, "PR VR"))
        ' With socat frozen by STOP the drive cannot answer, and the upgrade dialog ends with No.
        Signal("STOP")
        Assert.Equal(DialogResult.No, MyProject.Forms.frmUpgrade.ShowDialog(F))
    End Sub

    <Fact>
    Public Sub ShaftFlatIsSetOverTheSerialLinkAndOverTCP()
        StartDrive()
        Start({"Port=""7""", "TCPIPEnabled=""-1"""})
        ' Two terminals are configured, the second with TCP enabled; iActiveCom is set to 1 before
        ' the dialog opens.
        iActiveCom = 1
        Dim strValues As New List(Of String)
        act = Sub(d)
                  Dim s As frmSetShaftFlat = d
                  If s.rtbFindFlat.Text.TrimEnd.EndsWith("Press Done") Then
                      strValues.Add(s.txtFindFlat.Text)
                      ' After the first finished run the terminal box switches to index 2 and the
                      ' wizard runs again there; the second finish presses Done. Both runs must
                      ' read 21200.
                      If strValues.Count = 1 Then s.cboCurrentTerminal.SelectedIndex = 2 Else s.btnDone.PerformClick()
                  ElseIf s.btnNext.Enabled Then
                      s.btnNext.PerformClick()
                  End If
              End Sub
        F.mnuShaftFlatPos.PerformClick()
        Assert.Equal({"21200", "21200"}, strValues)
        Assert.True(ANSI_Win(1).Connected And ANSI_Win(2).Connected)
        ' The value found stays on the drive as FS.
        Assert.Equal("pr fs" & vbLf & "21200" & vbLf & ">", Cmd(1, "pr fs"))
    End Sub

    <Fact>
    Public Sub ShaftFlatDoneOrALostLinkWhileTheDriveMovesEndsTheRun()
        StartDrive()
        Start({"Port=""7"""})
        Dim strPosted As String = "", bLoseLink As Boolean
        act = Sub(d)
                  Dim s As frmSetShaftFlat = d
                  If s.rtbFindFlat.Text.Contains("Failed!") Then
                      s.btnDone.PerformClick()
                  ElseIf s.rtbFindFlat.Text.Contains("Moving") Then
                      ' On the second run the link is cut with StopDrive while the dialog shows
                      ' Moving; on the first run, Done is pressed instead.
                      If bLoseLink Then StopDrive() Else s.btnDone.PerformClick()
                  ElseIf s.btnNext.Enabled And s.rtbFindFlat.Text <> strPosted Then
                      ' Each prompt text is stepped only once: posting Next lets this tick return,
                      ' and strPosted keeps later ticks from pressing Next again on the same text.
                      strPosted = s.rtbFindFlat.Text
                      s.BeginInvoke(New MethodInvoker(AddressOf s.btnNext.PerformClick))     'the watcher goes on meanwhile
                  End If
              End Sub
        F.mnuShaftFlatPos.PerformClick()
        Assert.Empty(msgs)
        Assert.True(ANSI_Win(1).Connected)
        ' Pressing Done during the move leaves FS at 0.
        Assert.Equal("pr fs" & vbLf & "0" & vbLf & ">", Cmd(1, "pr fs"))
        bLoseLink = True : strPosted = ""
        ' StopDrive ended socat, so this run loses the link and reports it twice.
        F.mnuShaftFlatPos.PerformClick()
        Assert.Equal({"Lost Communications!", "Lost Communications!"}, msgs)      'the poll, then PR C1
    End Sub

    <Fact>
    Public Sub ShaftFlatWithASilentDriveReportsTheFailure()
        StartDrive()
        Start({"Port=""7"""})
        ' Freezing socat before the wizard starts means the drive never answers, and the dialog's
        ' text ends in Communication Failed!
        Signal("STOP")
        Dim strEnd As String = ""
        act = Sub(d)
                  Dim s As frmSetShaftFlat = d
                  If s.rtbFindFlat.Text.TrimEnd.EndsWith("Press Done") Or s.rtbFindFlat.Text.Contains("Failed!") Then
                      strEnd = s.rtbFindFlat.Text
                      s.btnDone.PerformClick()
                  ElseIf s.btnNext.Enabled Then
                      s.btnNext.PerformClick()
                  End If
              End Sub
        F.mnuShaftFlatPos.PerformClick()
        Assert.EndsWith("Communication Failed!", strEnd.TrimEnd)
    End Sub
End Class
