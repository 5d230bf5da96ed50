Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix
Imports DalleTix.My

'Drives frmDalleTix from its start as the program joins it; a timer answers the dialogs.
Public Class EditorTests
    Implements IDisposable
    ''' <summary>
    ''' A temp folder of its own, emptied and made again by the constructor before each test.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "dalletix_tests")
    ''' <summary>
    ''' With the queue empty a message box gets "No", which clicks OK.
    ''' </summary>
    Private ReadOnly answers As New Queue(Of String)     'Yes, No, Cancel or Tick (check box + OK)
    Private ReadOnly msgs As New List(Of String)
    ''' <summary>
    ''' Typed by the timer into the new-program dialog, so a test sets it before the click that
    ''' opens it.
    ''' </summary>
    Private strNewName As String = ""
    Private F As frmDalleTix
    ''' <summary>
    ''' Ticks on the UI thread inside modal dialogs' message loops, so it answers boxes that block
    ''' the test's call.
    ''' </summary>
    Private WithEvents watcher As New Timer With {.Interval = 50}

    Public Sub New()
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        bDisposing = False : iActiveDoc = 0     'as in a fresh process
        watcher.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Left-over answers are dropped, so a save question raised by Close gets the default No,
        ' not a stale Yes.
        answers.Clear()
        If F IsNot Nothing AndAlso Not F.IsDisposed Then F.Close()
        watcher.Dispose()
    End Sub

    Private Sub watcher_Tick(sender As Object, e As EventArgs) Handles watcher.Tick
        ' A copy, since clicking closes forms and changes Application.OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf f Is frmMDMsgBox Then
                Dim m As frmMDMsgBox = f
                msgs.Add(m.lblMsg.Text)
                ' Dequeue is reached only when the queue holds an answer; otherwise the answer is
                ' "No".
                Select Case If(answers.Count > 0, answers.Dequeue(), "No")
                    Case "Yes" : m.btnYes.PerformClick()
                    Case "No" : m.btnOK.PerformClick()
                    Case "Cancel" : m.btnCancel.PerformClick()
                    Case "Tick" : m.ckbCheckBox.Checked = True : m.btnOK.PerformClick()
                End Select
            ElseIf TypeOf f Is frmNewDocument Then
                Dim n As frmNewDocument = f
                ' Index 2 picks the third type in the list; NewEditorFromTheToolbar checks that it
                ' gives a .mxt program.
                n.cboType.SelectedIndex = 2
                n.txtName.Text = strNewName
                n.btnOK.PerformClick()
            End If
        Next
    End Sub

    'A program file in the test folder
    Private Function Prog(name As String, ParamArray lines() As String) As String
        ' The name may hold a subfolder, as in "sub" plus the file, which must already exist.
        Dim strFile = Path.Combine(dir, name)
        File.WriteAllLines(strFile, lines)
        Return strFile
    End Function

    Private strSetup As String = ""     'more attributes of the settings' Setup element

    'Writes the settings file the program reads at its start, then starts the main window
    Private Function Start(ParamArray docs() As String) As frmDalleTix
        ' The Setup, FileHistory and Doc_n elements are built from the same list; Select's index
        ' is zero-based, hence i + 1, so two files give F1, F2, Doc_1 and Doc_2; strSetup starts
        ' with a space, as it follows LastDirectory's closing quote.
        Dim x = "<VALNOTRA_Terminal><Setup DocCt=""" & docs.Length & """ LastDirectory=""" & dir & """" & strSetup & "/>" &
                "<FileHistory Ct=""" & docs.Length & """" & String.Concat(docs.Select(Function(d, i) " F" & (i + 1) & "=""" & d & """")) & "/>" &
                String.Concat(docs.Select(Function(d, i) "<Doc_" & (i + 1) & " Name=""" & d & """/>")) & "</VALNOTRA_Terminal>"
        ' Beside the assembly, where the main window reads it at its start.
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(GetType(frmDalleTix).Assembly.Location), "DalleTix.ltmx"), x)
        ' The default instance, made anew after an earlier test's window was disposed.
        F = MyProject.Forms.frmDalleTix
        F.Show()
        Application.DoEvents()
        Return F
    End Function

    Private Function Settings() As String
        ' Reads the file strINI_FileName names at the time of the call.
        Return File.ReadAllText(strINI_FileName)
    End Function

    <Fact>
    Public Sub StartReopensProgramsAndQuitSavesThemAndTheSettings()
        Dim p1 = Prog("p1.mxt", "MA 100 ' go", "H")
        Start(p1)
        Assert.Equal("Motion Control Interface", F.Text)
        Assert.Equal("p1.mxt", NE(1).Text)
        With CTLe(1).rtbEditor
            Assert.Equal({"MA 100 ' go", "H", ""}, .Lines)
            .Select(0, 2)
            Assert.Equal(EditorView.RColor.ToArgb, .SelectionColor.ToArgb)
            ' "MA 100 " takes 7 characters, so 7 to 10 is the comment "' go".
            .Select(7, 4)
            Assert.Equal(EditorView.CColor.ToArgb, .SelectionColor.ToArgb)
            .Select(.TextLength, 0)
            .SelectedText = "E" & vbLf
        End With
        ' Answers the save question on Exit, so the program is written before the settings are
        ' checked.
        answers.Enqueue("Yes")
        F.mnuExit.PerformClick()
        Assert.True(F.IsDisposed)
        Assert.Equal({"MA 100 ' go", "H", "E"}, File.ReadAllLines(p1))
        Assert.Contains("<Doc_1 Name=""" & p1 & """", Settings())
        Assert.Contains("F1=""" & p1 & """", Settings())
    End Sub

    <Fact>
    Public Sub StartMakesTheEditorThatWasActiveTheActiveProgramAgain()
        strSetup = " ActiveType=""1"" ActivePointer=""1"""
        Start(Prog("p1.mxt", "H"), Prog("p2.mxt", "E"))
        Assert.Equal(1, iActiveDoc)                             'with no terminal open too
    End Sub

    <Fact>
    Public Sub QuitCancelledKeepsTheProgramOpen()
        Start(Prog("p1.mxt", "H"))
        ' Typing into the editor marks the program as changed, so closing asks about saving.
        CTLe(1).rtbEditor.SelectedText = "E"
        ' Cancel stops the close: the window stays and bDisposing is not set.
        answers.Enqueue("Cancel")
        F.Close()
        Assert.False(F.IsDisposed)
        Assert.False(bDisposing)
        Assert.Equal("p1.mxt *", NE(1).Text)
    End Sub

    <Fact>
    Public Sub NewEditorFromTheToolbarOpensTheNamedProgram()
        Start()
        strNewName = "Fresh"
        F.tsbtnNew.PerformClick()
        Assert.Equal(1, iDoc_Ct)
        Assert.Equal("Fresh.mxt", NE(1).Text)
        ' The new file goes into LastDirectory of the settings, the test folder.
        Assert.Equal(Path.Combine(dir, "Fresh.mxt"), Doc_Win(1).Name)
        Assert.Equal(6, Doc_Win(1).Device)
    End Sub

    <Fact>
    Public Sub HistoryReopensAFileInTheCurrentWindowAndKeepsExit()
        Dim p1 = Prog("p1.axt", "SL 5")
        Dim p2 = Prog("p2.ixt", "VA X = 2")
        Start(p1, p2)
        Assert.Equal(18, F.mnuFile.DropDownItems.Count)
        ' Exit must stay in the menu once the history entries are added to it.
        Assert.True(F.mnuFile.DropDownItems.Contains(F.mnuExit))
        F.mnuFile.DropDownItems(16).PerformClick()
        Assert.Equal("p1.axt", NE(iActiveDoc).Text)
        Assert.Equal({"SL 5", ""}, CTLe(iActiveDoc).rtbEditor.Lines)
        Assert.Equal(5, Doc_Win(iActiveDoc).Device)
    End Sub

    <Fact>
    Public Sub ReopenOverAChangedProgramAnsweredNoKeepsTheWindowListed()
        Dim p1 = Prog("p1.axt", "SL 5")
        Dim p2 = Prog("p2.ixt", "VA X = 2")
        strSetup = " FullName=""1"""                           'full-path titles
        Start(p1, p2)
        NE(2).Close()                                           'p2 stays in the file history
        CTLe(1).rtbEditor.SelectedText = "H" & vbLf             'changed: the title ends in " *"
        ' The queue is empty, so the save question gets No.
        F.mnuFile.DropDownItems.Cast(Of ToolStripItem).First(Function(m) m.Text.EndsWith("p2.ixt")).PerformClick()   'save? No
        Assert.StartsWith("Save Changes to", msgs.Single)
        ' The window list starts at 1; Take(WindowCt) keeps only the windows listed, here p2.ixt
        ' alone.
        Assert.Equal({"p2.ixt"}, Windows.Skip(1).Take(WindowCt).Select(Function(w) w.Name))
        Assert.Equal("p2.ixt", F.mnuWindow.DropDownItems(F.mnuWindow.DropDownItems.Count - 1).Text)
        ' FullName="1" makes the title the full path.
        Assert.Equal(p2, NE(1).Text)
        Assert.Equal("p2.ixt", ActiveWindow.Name)                'File > Print finds the program
        F.ActiveControl = Nothing : CTLe(1).rtbEditor.Focus() : Application.DoEvents()     'a click into it
        Assert.Equal("p2.ixt", ActiveWindow.Name)                'and so does Edit > Find
    End Sub

    <Fact>
    Public Sub SaveBacksUpTheOldFileWritesTheProgramAndClearsTheMark()
        Directory.CreateDirectory(Path.Combine(dir, "sub"))    'the backup goes beside the file, not into the last folder used
        Dim p1 = Prog(Path.Combine("sub", "p1.ixt"), "H")
        Start(p1)
        CTLe(1).rtbEditor.Select(0, 0)
        CTLe(1).rtbEditor.SelectedText = "MA 5" & vbLf
        Assert.True(Doc_Win(1).Changed)
        Assert.Equal("p1.ixt *", NE(1).Text)
        F.mnuSave.PerformClick()
        Assert.Equal({"MA 5", "H"}, File.ReadAllLines(p1))
        ' The old content, "H", goes to a Backup folder beside the saved file.
        Assert.Equal({"H"}, File.ReadAllLines(Path.Combine(dir, "sub", "Backup", "p1.ixt")))
        Assert.False(Doc_Win(1).Changed)
        Assert.Equal("p1.ixt", NE(1).Text)
    End Sub

    <Fact>
    Public Sub ClosingAnEditorSavesItsOwnProgramAndRenumbersTheRest()
        Dim p1 = Prog("p1.ixt", "H")
        Dim p2 = Prog("p2.ixt", "E")
        Start(p1, p2)
        CTLe(1).rtbEditor.Select(0, 0)
        CTLe(1).rtbEditor.SelectedText = "PG 1" & vbLf
        ' Another program is active, so the window closed is not the active one, yet its own
        ' program is the one saved.
        iActiveDoc = 2
        answers.Enqueue("Yes")
        NE(1).Close()
        Assert.Equal({"PG 1", "H"}, File.ReadAllLines(p1))
        Assert.Equal({"E"}, File.ReadAllLines(p2))
        Assert.Equal(1, iDoc_Ct)
        Assert.Equal(1, WindowCt)
        ' p2 moves down from 2 to 1 in every list that numbers the programs.
        Assert.Equal(1, NE(1).iDocCt)
        Assert.Equal(p2, Doc_Win(1).Name)
        Assert.Equal(1, Windows(1).Pointer)
    End Sub

    <Fact>
    Public Sub MessageBoxReturnsTheButtonAndItsCheckBox()
        answers.Enqueue("No")
        ' OK stands for No in a Yes/No/Cancel box.
        Assert.Equal(MsgBoxResult.No, MDMsgBox("Save?", MsgBoxStyle.YesNoCancel, "T", False, ""))
        answers.Enqueue("Cancel")
        Assert.Equal(MsgBoxResult.Cancel, MDMsgBox("Save?", MsgBoxStyle.YesNoCancel, "T", False, ""))
        answers.Enqueue("No")
        ' OK with the check box left clear gives Ok.
        Assert.Equal(MsgBoxResult.Ok, MDMsgBox("Note", MsgBoxStyle.OkOnly, "T", True, "Ignore"))
        answers.Enqueue("Tick")
        ' With the check box ticked the result is Yes, though OK was clicked.
        Assert.Equal(MsgBoxResult.Yes, MDMsgBox("Note", MsgBoxStyle.OkOnly, "T", True, "Ignore"))
    End Sub

    <Fact>
    Public Sub IniSettingsFileKeepsWindowsAndHistory()
        Dim p1 = Prog("p1.lxt", "E")
        Start(p1)
        ' Points the settings into the test folder, so the file beside the assembly is left alone;
        ' the file written has INI sections.
        strINI_FileName = Path.Combine(dir, "s.ltm")
        iVALNOTRATerm_Full_Name = 1
        WriteSetupInfo()
        Assert.Contains("[Doc_1]" & Environment.NewLine & "Name=" & p1, File.ReadAllText(strINI_FileName))
        ' Counters are cleared, so only GetSetupInfo reading the file can bring them back.
        iDoc_Ct = 0 : iFile_History_Ct = 0 : iVALNOTRATerm_Full_Name = 0
        GetSetupInfo()
        Assert.Equal(1, iDoc_Ct)
        Assert.Equal(p1, Doc_Win(1).Name)
        Assert.Equal(p1, strFile_History(1))
        Assert.Equal(1, iVALNOTRATerm_Full_Name)
        ' Reset, so later tests get short titles.
        iVALNOTRATerm_Full_Name = 0
    End Sub

    <Fact>
    Public Sub MissingReservedWordFileIsReported()
        ' The test folder holds no reserved-word file, so none is found there.
        strApp_Dir = dir
        Assert.True(bSet_EditorSettings(1))
        Assert.Empty(RsvdWords(1))
    End Sub
End Class
